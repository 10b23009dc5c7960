Partial Friend Class frmLinkLibraryEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.txtCategory = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Dim Top As Integer = 12
        For Each Field As Object() In New Object() {New Object() {"Title", Me.txtTitle}, New Object() {"Location", Me.txtLocation}, New Object() {"Category", Me.txtCategory}, New Object() {"Memo", Me.txtMemo}}
            Dim Caption As New System.Windows.Forms.Label
            Caption.Text = CStr(Field(0))
            Caption.Location = New System.Drawing.Point(12, Top + 3)
            Caption.Size = New System.Drawing.Size(70, 20)
            Dim Box As System.Windows.Forms.TextBox = CType(Field(1), System.Windows.Forms.TextBox)
            Box.Location = New System.Drawing.Point(88, Top)
            Box.Size = New System.Drawing.Size(380, 22)
            Me.Controls.Add(Caption)
            Me.Controls.Add(Box)
            Top += 30
        Next
        Me.txtMemo.Multiline = True
        Me.txtMemo.Size = New System.Drawing.Size(380, 80)
        Me.btnOK.Text = "OK"
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(312, 190)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(393, 190)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(480, 225)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmLinkLibraryEditor"
    End Sub
End Class
