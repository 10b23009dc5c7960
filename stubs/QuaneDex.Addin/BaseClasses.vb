' Stand-in for the QuaneDex host's add-in base class. The host window raises its events through
' the Raise... methods.
Namespace BaseClasses

    Public Class SOWorkSpaceAddin
        Inherits UserControl

        Public Event Addin_AddinStart()
        Public Event Addin_SessionStart()
        Public Event Addin_SessionEnd()
        Public Event Addin_AfterAllLoadEventsComplete()
        Public Event Addin_AfterAddinGotFocus()
        Public Event Addin_OptionCommandRequest(ByVal t As Core.SOAddInExtensionBase.SOAppOptionsCommandEnum)
        Public Event Addin_OnPrintRequest(ByVal e As Arguments.SOPrintArguments)
        Public Event Addin_DataLoadRequest(ByVal e As Arguments.SOIOLoadArgument)
        Public Event Addin_DataSaveRequest(ByVal e As Arguments.SOIOSaveArgument)
        Public Event Addin_FindReplaceRequest(ByVal e As Utility.SOSearchCriteria)

        Public AddIn As Core.SOAddInExtensionBase

        Public Overridable ReadOnly Property AddinInformation() As Core.SOAddinClassInfo
            Get
                Return New Core.SOAddinClassInfo
            End Get
        End Property

        ''' <summary>
        ''' The host's own rendering: a page with the add-in's title.
        ''' </summary>
        Public Overridable Sub Addin_RenderHTML(ByVal e As Arguments.SOIOHTMLRender)
            Dim IO As New IO.SOSimpleIO
            IO.WriteFile(e.HTMLPagePath, "<html><body><h1>" & System.Net.WebUtility.HtmlEncode(AddinInformation.Title) & "</h1></body></html>")
        End Sub

        Public Sub RaiseAddinStart()
            RaiseEvent Addin_AddinStart()
        End Sub

        Public Sub RaiseSessionStart()
            RaiseEvent Addin_SessionStart()
        End Sub

        Public Sub RaiseSessionEnd()
            RaiseEvent Addin_SessionEnd()
        End Sub

        Public Sub RaiseAfterAllLoadEventsComplete()
            RaiseEvent Addin_AfterAllLoadEventsComplete()
        End Sub

        Public Sub RaiseAfterAddinGotFocus()
            RaiseEvent Addin_AfterAddinGotFocus()
        End Sub

        Public Sub RaiseOptionCommandRequest(ByVal t As Core.SOAddInExtensionBase.SOAppOptionsCommandEnum)
            RaiseEvent Addin_OptionCommandRequest(t)
        End Sub

        Public Sub RaiseOnPrintRequest(ByVal e As Arguments.SOPrintArguments)
            RaiseEvent Addin_OnPrintRequest(e)
        End Sub

        Public Sub RaiseDataLoadRequest(ByVal e As Arguments.SOIOLoadArgument)
            RaiseEvent Addin_DataLoadRequest(e)
        End Sub

        Public Sub RaiseDataSaveRequest(ByVal e As Arguments.SOIOSaveArgument)
            RaiseEvent Addin_DataSaveRequest(e)
        End Sub

        Public Sub RaiseFindReplaceRequest(ByVal e As Utility.SOSearchCriteria)
            RaiseEvent Addin_FindReplaceRequest(e)
        End Sub
    End Class
End Namespace
