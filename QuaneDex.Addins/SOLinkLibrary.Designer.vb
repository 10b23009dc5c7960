Partial Class SOLinkLibrary
    Inherits QuaneDex.Addin.BaseClasses.SOWorkSpaceAddin

    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents btnAdd As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnCopyLocation As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnRemove As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Subject As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView

    Private Sub InitializeComponent()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.btnAdd = New System.Windows.Forms.ToolBarButton("Add Link")
        Me.btnEdit = New System.Windows.Forms.ToolBarButton("Edit Link")
        Me.btnOpen = New System.Windows.Forms.ToolBarButton("Open Link")
        Me.btnCopyLocation = New System.Windows.Forms.ToolBarButton("Copy Location")
        Me.btnRemove = New System.Windows.Forms.ToolBarButton("Remove Selected")
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Subject = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.btnAdd.Tag = "Add"
        Me.btnEdit.Tag = "Edit"
        Me.btnOpen.Tag = "Open"
        Me.btnCopyLocation.Tag = "CopyLocation"
        Me.btnRemove.Tag = "Remove"
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnAdd, Me.btnEdit, Me.btnOpen, Me.btnCopyLocation, Me.btnRemove})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(100, 22)
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.Subject.Text = "Subject :"
        Me.Subject.Location = New System.Drawing.Point(8, 8)
        Me.Subject.Size = New System.Drawing.Size(56, 20)
        Me.txtSubject.Location = New System.Drawing.Point(64, 6)
        Me.txtSubject.Size = New System.Drawing.Size(320, 22)
        Me.Panel1.Controls.Add(Me.txtSubject)
        Me.Panel1.Controls.Add(Me.Subject)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Height = 34
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.CheckBoxes = True
        Me.ListView1.LabelEdit = True
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Columns.Add("Title", 220)
        Me.ListView1.Columns.Add("Location", 300)
        Me.ListView1.Columns.Add("Category", 120)
        Me.ListView1.Columns.Add("Modified", 140)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Name = "SOLinkLibrary"
        Me.Size = New System.Drawing.Size(808, 552)
    End Sub
End Class
