' Stand-in for the QuaneDex host's add-in interface: the members that the add-ins call, raised as
' events for the host window in stubs/QuaneDexHost.
Namespace Core

    ''' <summary>
    ''' The host's side of one loaded add-in: what the add-in reports goes out as events that the
    ''' host window shows.
    ''' </summary>
    Public Class SOAddInExtensionBase

        Public Enum SOAppOptionsCommandEnum
            appFileSave = 1
            appFileSaveAs
            appFileSaveImage
            appFileExport
            appFilePrint
            appFilePageSetup
            appEditUndo
            appEditRedo
            appEditCut
            appEditCopy
            appEditPaste
            appEditPasteAfter
            appEditDelete
            appEditSelectAll
            appEditSpellCheck
            appEditCreateLink
        End Enum

        Public Event TitleChanged(ByVal Title As String)
        Public Event StatusReported(ByVal Status As String)
        Public Event ProgressReported(ByVal Percent As Integer)
        Public Event DirtyReported()
        Public Event FileSaved(ByVal File As String)
        Public Event OptionCommandSupportChanged(ByVal Command As SOAppOptionsCommandEnum, ByVal Supported As Boolean)

        Private _Title As String = ""
        Private _SpellCheck As New Utility.SOSpellCheck
        Private _Data As New Data.SODataHelper

        Public Property Title() As String
            Get
                Return _Title
            End Get
            Set(ByVal Value As String)
                _Title = Value
                RaiseEvent TitleChanged(Value)
            End Set
        End Property

        Public ReadOnly Property SpellCheck() As Utility.SOSpellCheck
            Get
                Return _SpellCheck
            End Get
        End Property

        Public ReadOnly Property Data() As Data.SODataHelper
            Get
                Return _Data
            End Get
        End Property

        Public Sub SupportsOptionCommand(ByVal Command As SOAppOptionsCommandEnum, ByVal Supported As Boolean)
            RaiseEvent OptionCommandSupportChanged(Command, Supported)
        End Sub

        ''' <summary>
        ''' The host window holds one add-in, which always has its focus.
        ''' </summary>
        Public Sub SetFocus()
        End Sub

        Public Sub ReportStatus(ByVal Status As String)
            RaiseEvent StatusReported(Status)
        End Sub

        Public Sub ReportProgress(ByVal Percent As Integer)
            RaiseEvent ProgressReported(Percent)
        End Sub

        Public Sub IsDirty()
            RaiseEvent DirtyReported()
        End Sub

        Public Sub SendNewFileSavedNotice(ByVal File As String)
            RaiseEvent FileSaved(File)
        End Sub
    End Class

    Public Class SOAddinClassInfo
        Public Title As String
        Public Description As String
        Public Publisher As String
        Public PublisherContact As String
        Public PublisherSite As String
        Public DownloadURL As String
        Public SupportURL As String
        Public UniqueGUID As String
        Public DefaultInstallFolderName As String
        Public ToolbarGroupKey As String
        Public ToolbarGroupTitle As String
    End Class
End Namespace
