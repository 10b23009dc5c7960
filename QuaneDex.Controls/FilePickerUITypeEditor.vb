' Property grid editor that opens a folder browser modally, seeded with the current value, and
' returns the chosen folder path on OK or the unchanged value otherwise.
Imports System.Drawing.Design
Imports System.Windows.Forms

Public Class FilePickerUITypeEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal c As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Modal style makes the grid show an ellipsis button that invokes EditValue.
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal c As System.ComponentModel.ITypeDescriptorContext, ByVal p As System.IServiceProvider, ByVal value As Object) As Object
        Dim Dialog As New FolderBrowserDialog()
        Dim setting As String
        Try
            ' A failed conversion is swallowed, so the dialog still opens with its default path.
            Dialog.SelectedPath = CStr(value)
        Catch
        End Try

        Try
            Dialog.RootFolder = Environment.SpecialFolder.Desktop
        Catch
        End Try
        Try
            Dialog.ShowNewFolderButton = True
        Catch
        End Try
        Dim dlgr As DialogResult = Dialog.ShowDialog
        ' The path is read before Dispose, which releases the dialog.
        setting = Dialog.SelectedPath
        Dialog.Dispose()
        If dlgr = DialogResult.OK Then
            Return setting
        Else
            Return value
        End If
    End Function
End Class
