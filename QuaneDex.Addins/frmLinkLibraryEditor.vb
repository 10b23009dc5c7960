''' <summary>
''' Edits the title, location, memo and category of the link it is given.
''' </summary>
Partial Friend Class frmLinkLibraryEditor

    Private InnerMediaItem As SOMediaItem

    ''' <summary>
    ''' Fills the text boxes from the item, shows the form modally, and writes the edited text back
    ''' into that same item only on OK; any other result leaves the item unchanged.
    ''' </summary>
    Friend Function StartUp(ByVal o As SOMediaItem) As DialogResult
        InnerMediaItem = o
        txtTitle.Text = o.Title
        txtLocation.Text = o.MediaLocation
        txtMemo.Text = o.Memo
        txtCategory.Text = o.Category
        StartUp = ShowDialog()
        If StartUp = DialogResult.OK Then
            With InnerMediaItem
                .Title = txtTitle.Text
                .MediaLocation = txtLocation.Text
                .Memo = txtMemo.Text
                .Category = txtCategory.Text
            End With
        End If
    End Function

    ''' <summary>
    ''' Returns the item from the last StartUp call, whether edited or not; Nothing before any
    ''' StartUp.
    ''' </summary>
    Friend Function GetInnerMediaItem() As SOMediaItem
        Return InnerMediaItem
    End Function
End Class
