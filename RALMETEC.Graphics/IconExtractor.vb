Imports System.Drawing
Imports System.Runtime.InteropServices

#Region " Icon Extraction "
''' <summary>
''' <para>Extracts Icon's corresponds on a given file.</para>
''' </summary>
''' <remarks>
''' <list type="bullet">
''' <strong>Use this class for:</strong>
''' <item>Extract an Icon object, from any file (which have any icon registered on the OS).</item>
''' <item>Extract the corresponding icon for a file type (registered on the OS).</item>
''' <item>Get the representation (string) of any file type (registered on the OS).</item>
''' </list>
''' </remarks>
Public Class IconExtractor

#Region " API Declares "

    Private Declare Ansi Function SHGetFileInfo Lib "shell32.dll" ( _
        ByVal pszPath As String, _
        ByVal dwFileAttributes As Integer, _
        ByRef psfi As SHFILEINFO, _
        ByVal cbFileInfo As Integer, _
        ByVal uFlags As Integer) _
    As IntPtr

    Private Declare Ansi Function DestroyIcon Lib "user32" ( _
       ByVal hIcon As Int32 _
    ) As Int32

    Private Declare Ansi Function DrawIconEx Lib "user32" ( _
        ByVal hdc As Int32, _
        ByVal xLeft As Int32, _
        ByVal yTop As Int32, _
        ByVal hIcon As Int32, _
        ByVal cxWidth As Int32, _
        ByVal cyWidth As Int32, _
        ByVal istepIfAniCur As Int32, _
        ByVal hbrFlickerFreeDraw As Int32, _
        ByVal diFlags As Int32 _
    ) As Int32

    Private Declare Ansi Function ExtractIconEx Lib "shell32.dll" Alias "ExtractIconExA" ( _
        ByVal lpszFile As String, _
        ByVal nIconIndex As Int32, _
        ByRef phiconLarge As Int32, _
        ByRef phiconSmall As Int32, _
        ByVal nIcons As Integer _
    ) As Int32

#End Region

#Region " Private consts "

    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0

    Private Const LARGE_ICON As Integer = 32
    Private Const SMALL_ICON As Integer = 16

    Private Const DI_NORMAL As Integer = 3

#End Region

#Region " API Structures "

    Private Const MAX_PATH As Integer = 260

    ''' <summary>
    ''' Contains information about a file object. For general information and a code example
    ''' that uses SHFILEINFO, see File System Functions.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Structure SHFILEINFO
        ''' <summary>A handle to the icon that represents the file. You are responsible for 
        ''' destroying this handle with DestroyIcon when you no longer need it.</summary>
        Public hIcon As IntPtr
        ''' <summary>The index of the icon image within the system image list.</summary>
        Public iIcon As Integer
        ''' <summary>An array of values that indicates the attributes of the file object. 
        ''' For information about these values, see the IShellFolder::GetAttributesOf method.</summary>
        Public dwAttributes As Integer
        ''' <summary>A string that contains the name of the file as it appears in the 
        ''' Microsoft Windows Shell, or the path and file name of the file that contains the icon representing the file.</summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=MAX_PATH)> Public szDisplayName As String
        ''' <summary>A string that describes the type of file.</summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=80)> Public szTypeName As String

    End Structure

#End Region

#Region " Public Types & Methods "

    Public Enum enumIconSize
        IconSize_16 = 16
        IconSize_32 = 32
        IconSize_48 = 48
    End Enum

    Public Function ExtractIconByType(ByVal Extension As String) As Icon
        Return (ExtractIconByType(Extension, SHGFIIconSize.IconSize_Large))
    End Function

    Public Function GetFileTypeName(ByVal PathFileOrExtension As String) As String

        Dim sfInfo As New SHFILEINFO()
        ' The shell is told the marshaled size of the structure. The string fields are fixed in
        ' length because of ByValTStr.
        Dim iSize As Integer = Marshal.SizeOf(sfInfo)
        Dim uFlags As SHGFI = SHGFI.Typename Or _
                              SHGFI.UseFileAttributes

        SHGetFileInfo(PathFileOrExtension, _
                               SHGFI_ICON, _
                               sfInfo, _
                               iSize, _
                               uFlags)

        Return sfInfo.szTypeName

    End Function

    ''' <summary>
    ''' The values equal the shell's large and small icon flags, so ExtractIconByType can add them
    ''' to the flags.
    ''' </summary>
    Public Enum SHGFIIconSize As Integer
        IconSize_Large = 0
        IconSize_Small = 1
    End Enum

    Public Function ExtractIconByType(ByVal PathFileOrExtension As String, ByVal IconSize As SHGFIIconSize) As Icon

        Dim sfInfo As New SHFILEINFO()

        Dim iSize As Integer = Marshal.SizeOf(sfInfo)

        Dim uFlags As SHGFI = SHGFI.Icon Or _
                              SHGFI.UseFileAttributes

        ' The size value is added onto the flags. Large is 0 and Small is 1, which match the
        ' shell's large and small icon bits. Bit 0 is clear in Icon Or UseFileAttributes, so the
        ' addition acts as an Or: &H110 + 1 gives &H111.
        uFlags = CType(uFlags + IconSize, SHGFI)

        ' UseFileAttributes makes the shell answer from the name alone, so a bare extension such
        ' as ".txt" works and the file need not exist.
        SHGetFileInfo(PathFileOrExtension, _
                               SHGFI_ICON, _
                               sfInfo, _
                               iSize, _
                               uFlags)

        Return (HandleToIcon(sfInfo.hIcon.ToInt32, If(IconSize = SHGFIIconSize.IconSize_Small, enumIconSize.IconSize_16, enumIconSize.IconSize_32)))

    End Function

    Public Function ExtractIcon(ByVal oIcon As Icon) As Icon
        Return (ExtractIcon(oIcon, enumIconSize.IconSize_16, 0))

    End Function

    Public Function ExtractIcon(ByVal oIcon As Icon, ByVal IconSize As enumIconSize) As Icon
        Return (ExtractIcon(oIcon, IconSize, 0))
    End Function

    Public Function ExtractIcon(ByVal oIcon As Icon, ByVal IconSize As enumIconSize, ByVal IconIndex As Integer) As Icon

        Try
            Dim s As New System.Drawing.Size(IconSize, IconSize)
            Return (New Icon(oIcon, s))

        Catch
            Return Nothing
        End Try

    End Function

    Public Function ExtractIcon(ByVal FilePath As String) As Icon
        Return (ExtractIcon(FilePath, enumIconSize.IconSize_16, 0))
    End Function

    Public Function IsIconFile(ByVal FilePath As String) As Boolean
        ' With no dot, LastIndexOf gives -1 and the whole path is compared. "app.ICO" gives "ico"
        ' after ToLower.
        Dim sIconExt As String = FilePath.Substring(FilePath.LastIndexOf(".") + 1)
        Return (sIconExt.ToLower = "ico")
    End Function

    Public Function ExtractIcon(ByVal FilePath As String, ByVal IconSize As enumIconSize) As Icon

        ' Icon files are opened directly and resized rather than read through ExtractIconEx.
        If IsIconFile(FilePath) Then
            Using FileIcon As New Icon(FilePath)
                Return (ExtractIcon(FileIcon, IconSize))
            End Using
        Else

            Return (ExtractIcon(FilePath, IconSize, 0))

        End If

    End Function

    Public Function ExtractIcon(ByVal FilePath As String, ByVal IconSize As enumIconSize, ByVal IconIndex As Integer) As Icon

        Dim ret As Integer

        Try
            ' Index -1 with a count of 0 asks only how many icons the file holds. If the call
            ' fails, ret stays 0 and the file is looked up by type instead.
            ret = ExtractIconEx(FilePath, -1, 0, 0, 0)
        Catch
        End Try

        If ret > 0 Then

            ' Both arrays are sized from the icon count. A file with 3 icons gives ret 3 and
            ' elements 0 to 3, so IconIndex must lie in that range.
            Dim lrgIcon(ret) As Int32
            Dim smlIcon(ret) As Int32

            ' Only one icon is extracted: the large and small handles at IconIndex.
            ExtractIconEx(FilePath, IconIndex, lrgIcon(IconIndex), smlIcon(IconIndex), 1)

            ' The 48 size is made from the large icon. The handle that is not used is destroyed.
            Select Case IconSize
                Case enumIconSize.IconSize_16
                    DestroyIcon(lrgIcon(IconIndex))
                    Return (HandleToIcon(smlIcon(IconIndex), IconSize))

                Case enumIconSize.IconSize_32, enumIconSize.IconSize_48
                    DestroyIcon(smlIcon(IconIndex))
                    Return (HandleToIcon(lrgIcon(IconIndex), IconSize))

            End Select

        Else

            Return (ExtractIconByType(FilePath, ConvertToSHGIconSize(IconSize)))

        End If

    End Function

    ''' <summary>
    ''' The shell lookup offers only small and large, so 48 maps to large.
    ''' </summary>
    Private Function ConvertToSHGIconSize(ByVal s As enumIconSize) As IconExtractor.SHGFIIconSize

        Select Case s
            Case enumIconSize.IconSize_16
                Return IconExtractor.SHGFIIconSize.IconSize_Small

            Case enumIconSize.IconSize_48
                Return IconExtractor.SHGFIIconSize.IconSize_Large

            Case enumIconSize.IconSize_32
                Return IconExtractor.SHGFIIconSize.IconSize_Large

        End Select

    End Function

#End Region

#Region " Private members "

    Private Function HandleToIcon(ByVal handle As Integer, ByVal IconSize As enumIconSize) As Icon

        Try

            Dim IconBmp As Icon

            ' The Icon is built at the requested size before DestroyIcon runs on the handle it came
            ' from. Any exception returns Nothing.
            IconBmp = ExtractIcon(Icon.FromHandle(New IntPtr(handle)), IconSize)
            DestroyIcon(handle)
            Return IconBmp

        Catch
            Return Nothing
        End Try

    End Function

#End Region

    Private Enum SHGFI As Integer
        SmallIcon = &H1
        LargeIcon = &H0
        Icon = &H100
        DisplayName = &H200
        Typename = &H400
        SysIconIndex = &H4000
        UseFileAttributes = &H10
    End Enum


End Class

#End Region
