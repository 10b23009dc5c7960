Partial Class SORiskAssessment
    Inherits QuaneDex.Addin.BaseClasses.SOWorkSpaceAddin

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents CommonDialog1 As System.Windows.Forms.OpenFileDialog

#Region " Designer Items  "
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemCut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents btnNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnRemove As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Subject As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Title As System.Windows.Forms.Label
    Public WithEvents txtSpellCheck As System.Windows.Forms.TextBox
    Public WithEvents txtSpellCheckCurrentKey As System.Windows.Forms.TextBox
    Friend WithEvents btnAddGroup As System.Windows.Forms.ToolBarButton
    Friend WithEvents TextItemEditor As System.Windows.Forms.TextBox
    Friend WithEvents WorkSpace2 As System.Windows.Forms.GroupBox
    Friend WithEvents Workspace As System.Windows.Forms.PictureBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents MenuAddGroup As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAddRiskItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExpandAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCollapseAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRename As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDeactivate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuActivate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
#End Region

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuAddGroup = New System.Windows.Forms.MenuItem
        Me.MenuAddRiskItem = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemCut = New System.Windows.Forms.MenuItem
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem
        Me.MenuItemPaste = New System.Windows.Forms.MenuItem
        Me.MenuItemDelete = New System.Windows.Forms.MenuItem
        Me.MenuRename = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItemSelectAll = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuExpandAll = New System.Windows.Forms.MenuItem
        Me.MenuCollapseAll = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.btnAddGroup = New System.Windows.Forms.ToolBarButton
        Me.btnNew = New System.Windows.Forms.ToolBarButton
        Me.btnRemove = New System.Windows.Forms.ToolBarButton
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Title = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Subject = New System.Windows.Forms.Label
        Me.txtSpellCheck = New System.Windows.Forms.TextBox
        Me.txtSpellCheckCurrentKey = New System.Windows.Forms.TextBox
        Me.TextItemEditor = New System.Windows.Forms.TextBox
        Me.WorkSpace2 = New System.Windows.Forms.GroupBox
        Me.Workspace = New System.Windows.Forms.PictureBox
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.MenuDeactivate = New System.Windows.Forms.MenuItem
        Me.MenuActivate = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuAddGroup, Me.MenuAddRiskItem, Me.MenuItem2, Me.MenuItemCut, Me.MenuItemCopy, Me.MenuItemPaste, Me.MenuItemDelete, Me.MenuRename, Me.MenuItem1, Me.MenuItemSelectAll, Me.MenuItem3, Me.MenuActivate, Me.MenuDeactivate, Me.MenuItem6, Me.MenuExpandAll, Me.MenuCollapseAll})
        '
        'MenuAddGroup
        '
        Me.MenuAddGroup.Index = 0
        Me.MenuAddGroup.Text = "Add Group"
        '
        'MenuAddRiskItem
        '
        Me.MenuAddRiskItem.Index = 1
        Me.MenuAddRiskItem.Text = "Add Risk Item"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'MenuItemCut
        '
        Me.MenuItemCut.Index = 3
        Me.MenuItemCut.Text = "Cut"
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 4
        Me.MenuItemCopy.Text = "Copy"
        '
        'MenuItemPaste
        '
        Me.MenuItemPaste.Index = 5
        Me.MenuItemPaste.Text = "Paste"
        '
        'MenuItemDelete
        '
        Me.MenuItemDelete.Index = 6
        Me.MenuItemDelete.Text = "Delete"
        '
        'MenuRename
        '
        Me.MenuRename.Index = 7
        Me.MenuRename.Text = "Rename"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 8
        Me.MenuItem1.Text = "-"
        '
        'MenuItemSelectAll
        '
        Me.MenuItemSelectAll.Index = 9
        Me.MenuItemSelectAll.Text = "Select All"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.Text = "-"
        '
        'MenuExpandAll
        '
        Me.MenuExpandAll.Index = 14
        Me.MenuExpandAll.Text = "Expand All"
        '
        'MenuCollapseAll
        '
        Me.MenuCollapseAll.Index = 15
        Me.MenuCollapseAll.Text = "Collapse All"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.AutoSize = False
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnAddGroup, Me.btnNew, Me.btnRemove})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(100, 22)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(808, 28)
        Me.ToolBar1.TabIndex = 8
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Tag = "AddGroup"
        Me.btnAddGroup.Text = "Add Group"
        '
        'btnNew
        '
        Me.btnNew.Tag = "New"
        Me.btnNew.Text = "Add Risk Item"
        '
        'btnRemove
        '
        Me.btnRemove.Tag = "Remove"
        Me.btnRemove.Text = "Remove Selected"
        '
        'txtSubject
        '
        Me.txtSubject.AllowDrop = True
        Me.txtSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(64, 8)
        Me.txtSubject.MaxLength = 49
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(256, 22)
        Me.txtSubject.TabIndex = 10
        Me.txtSubject.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(808, 36)
        Me.Panel1.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Title)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(328, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(480, 36)
        Me.Panel2.TabIndex = 12
        '
        'Title
        '
        Me.Title.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title.ForeColor = System.Drawing.Color.Black
        Me.Title.Location = New System.Drawing.Point(0, 0)
        Me.Title.Name = "Title"
        Me.Title.Size = New System.Drawing.Size(480, 36)
        Me.Title.TabIndex = 10
        Me.Title.Text = "...."
        Me.Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtSubject)
        Me.Panel3.Controls.Add(Me.Subject)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(328, 36)
        Me.Panel3.TabIndex = 13
        '
        'Subject
        '
        Me.Subject.ForeColor = System.Drawing.Color.Black
        Me.Subject.Location = New System.Drawing.Point(8, 8)
        Me.Subject.Name = "Subject"
        Me.Subject.Size = New System.Drawing.Size(48, 20)
        Me.Subject.TabIndex = 11
        Me.Subject.Text = "Subject :"
        Me.Subject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSpellCheck
        '
        Me.txtSpellCheck.AcceptsReturn = True
        Me.txtSpellCheck.AutoSize = False
        Me.txtSpellCheck.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpellCheck.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpellCheck.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpellCheck.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpellCheck.Location = New System.Drawing.Point(328, 296)
        Me.txtSpellCheck.MaxLength = 0
        Me.txtSpellCheck.Name = "txtSpellCheck"
        Me.txtSpellCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpellCheck.Size = New System.Drawing.Size(272, 36)
        Me.txtSpellCheck.TabIndex = 12
        Me.txtSpellCheck.Text = "Text1"
        Me.txtSpellCheck.Visible = False
        '
        'txtSpellCheckCurrentKey
        '
        Me.txtSpellCheckCurrentKey.AcceptsReturn = True
        Me.txtSpellCheckCurrentKey.AutoSize = False
        Me.txtSpellCheckCurrentKey.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpellCheckCurrentKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpellCheckCurrentKey.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpellCheckCurrentKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpellCheckCurrentKey.Location = New System.Drawing.Point(328, 340)
        Me.txtSpellCheckCurrentKey.MaxLength = 0
        Me.txtSpellCheckCurrentKey.Name = "txtSpellCheckCurrentKey"
        Me.txtSpellCheckCurrentKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpellCheckCurrentKey.Size = New System.Drawing.Size(128, 36)
        Me.txtSpellCheckCurrentKey.TabIndex = 13
        Me.txtSpellCheckCurrentKey.Text = "Text1"
        Me.txtSpellCheckCurrentKey.Visible = False
        '
        'TextItemEditor
        '
        Me.TextItemEditor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextItemEditor.Location = New System.Drawing.Point(224, 224)
        Me.TextItemEditor.Name = "TextItemEditor"
        Me.TextItemEditor.TabIndex = 15
        Me.TextItemEditor.Text = "TextBox2"
        Me.TextItemEditor.Visible = False
        '
        'WorkSpace2
        '
        Me.WorkSpace2.BackColor = System.Drawing.SystemColors.Control
        Me.WorkSpace2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WorkSpace2.Location = New System.Drawing.Point(648, 128)
        Me.WorkSpace2.Name = "WorkSpace2"
        Me.WorkSpace2.Size = New System.Drawing.Size(96, 108)
        Me.WorkSpace2.TabIndex = 16
        Me.WorkSpace2.TabStop = False
        '
        'Workspace
        '
        Me.Workspace.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Workspace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Workspace.Location = New System.Drawing.Point(0, 64)
        Me.Workspace.Name = "Workspace"
        Me.Workspace.Size = New System.Drawing.Size(808, 488)
        Me.Workspace.TabIndex = 17
        Me.Workspace.TabStop = False
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.Location = New System.Drawing.Point(792, 64)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(16, 488)
        Me.VScrollBar1.TabIndex = 18
        Me.VScrollBar1.Visible = False
        '
        'MenuDeactivate
        '
        Me.MenuDeactivate.Index = 12
        Me.MenuDeactivate.Text = "Deactivate Selected"
        '
        'MenuActivate
        '
        Me.MenuActivate.Index = 11
        Me.MenuActivate.Text = "Activate Selected"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 13
        Me.MenuItem6.Text = "-"
        '
        'SORiskAssessment
        '
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.Workspace)
        Me.Controls.Add(Me.WorkSpace2)
        Me.Controls.Add(Me.TextItemEditor)
        Me.Controls.Add(Me.txtSpellCheckCurrentKey)
        Me.Controls.Add(Me.txtSpellCheck)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Name = "SORiskAssessment"
        Me.Size = New System.Drawing.Size(808, 552)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
