' Picks a per-extension icon image from a physical folder and returns it as a URL. The first
' overload turns a folder relative to the application root into a physical path and hands off to
' the second. The second builds the icon file name, checks the disk, falls back to a default and
' converts the result through PathOperations.PhysicalPathToUrl.
Option Strict On
Imports System.IO

Public Class IconOperations


    Public Function GetIconAsURL(ByVal oPage As Web.UI.Page, ByVal PartialBaseIconFolderPhysical As String, ByVal FileLocation As String, Optional ByVal IconPrefix As String = "icon_", Optional ByVal DefaultIcon As String = "icon_Default.gif") As String

        Dim strPhysicalIconFolderPath As String
        Dim poBase As New PathOperations
        poBase.PageObject = oPage
        strPhysicalIconFolderPath = poBase.PhysicalApplicationPath() & PartialBaseIconFolderPhysical
        strPhysicalIconFolderPath = strPhysicalIconFolderPath.Replace("\\", "\")
        Return GetIconAsURL(strPhysicalIconFolderPath, oPage, FileLocation, IconPrefix, DefaultIcon)

    End Function

    Public Function GetIconAsURL(ByVal IconFolderPhysicalPath As String, ByVal oPage As Web.UI.Page, ByVal FileLocation As String, Optional ByVal IconPrefix As String = "icon_", Optional ByVal DefaultIcon As String = "icon_Default.gif") As String

        Dim strFileExt As String
        Dim strIconPath As String
        Dim strIconName As String
        Dim poBase As New PathOperations
        poBase.PageObject = oPage

        ' A missing location becomes "Me.com", so the lookup is for IconPrefix & "com.gif".
        If FileLocation = Nothing Then
            FileLocation = "Me.com"
        End If
        'get target file extension 
        strFileExt = poBase.GetExtension(FileLocation, True)
        ' "report.pdf" with the defaults gives "icon_pdf.gif". If that file is absent, DefaultIcon
        ' in the same folder is used without checking that it exists.
        strIconName = IconPrefix & strFileExt & ".gif"
        strIconPath = IconFolderPhysicalPath.Replace("\\", "\")

        If Not strIconPath.EndsWith("\") Then
            strIconPath &= "\"
        End If

        Dim strFinalIcon As String
        If File.Exists(strIconPath & strIconName) Then
            strFinalIcon = strIconPath & strIconName
        Else
            strFinalIcon = strIconPath & DefaultIcon
        End If

        strFinalIcon = poBase.PhysicalPathToUrl(strFinalIcon)

        Return strFinalIcon

    End Function


End Class
