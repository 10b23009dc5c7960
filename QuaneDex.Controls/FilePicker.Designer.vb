Partial Class FilePicker
    Inherits System.Windows.Forms.UserControl

    'FilePicker overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    Friend WithEvents ListView1 As System.Windows.Forms.ListView

    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList

    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLocateFile As System.Windows.Forms.Button
    Friend WithEvents FilePicture As System.Windows.Forms.PictureBox
    Friend WithEvents PanelLocalBrowser As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents lblFileTitle As System.Windows.Forms.Label
    Friend WithEvents btnLocateURL As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PanelLocalBrowser = New System.Windows.Forms.Panel()
        Me.lblFileTitle = New System.Windows.Forms.Label()
        Me.FilePicture = New System.Windows.Forms.PictureBox()
        Me.btnLocateFile = New System.Windows.Forms.Button()
        Me.lblFilePath = New System.Windows.Forms.Label()
        Me.btnLocateURL = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.PanelLocalBrowser.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(0, 5)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(640, 495)
        Me.TabControl1.TabIndex = 0
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.AllowColumnReorder = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(8, 44)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(512, 412)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 1
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'ImageList16
        '
        Me.ImageList16.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList32
        '
        Me.ImageList32.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.PanelLocalBrowser)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 380)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'PanelLocalBrowser
        '
        Me.PanelLocalBrowser.Controls.Add(Me.lblFileTitle)
        Me.PanelLocalBrowser.Controls.Add(Me.FilePicture)
        Me.PanelLocalBrowser.Controls.Add(Me.btnLocateFile)
        Me.PanelLocalBrowser.Controls.Add(Me.lblFilePath)
        Me.PanelLocalBrowser.Controls.Add(Me.btnLocateURL)
        Me.PanelLocalBrowser.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLocalBrowser.DockPadding.All = 25
        Me.PanelLocalBrowser.Location = New System.Drawing.Point(3, 16)
        Me.PanelLocalBrowser.Name = "PanelLocalBrowser"
        Me.PanelLocalBrowser.Size = New System.Drawing.Size(474, 180)
        Me.PanelLocalBrowser.TabIndex = 4
        '
        'lblFileTitle
        '
        Me.lblFileTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileTitle.Location = New System.Drawing.Point(80, 12)
        Me.lblFileTitle.Name = "lblFileTitle"
        Me.lblFileTitle.Size = New System.Drawing.Size(248, 23)
        Me.lblFileTitle.TabIndex = 3
        '
        'FilePicture
        '
        Me.FilePicture.BackColor = System.Drawing.SystemColors.Control
        Me.FilePicture.Location = New System.Drawing.Point(12, 12)
        Me.FilePicture.Name = "FilePicture"
        Me.FilePicture.Size = New System.Drawing.Size(60, 56)
        Me.FilePicture.TabIndex = 1
        Me.FilePicture.TabStop = False
        '
        'btnLocateFile
        '
        Me.btnLocateFile.BackColor = System.Drawing.SystemColors.Control
        Me.btnLocateFile.Location = New System.Drawing.Point(8, 84)
        Me.btnLocateFile.Name = "btnLocateFile"
        Me.btnLocateFile.Size = New System.Drawing.Size(112, 28)
        Me.btnLocateFile.TabIndex = 0
        Me.btnLocateFile.Text = "Local Computer"
        '
        'lblFilePath
        '
        Me.lblFilePath.BackColor = System.Drawing.SystemColors.Control
        Me.lblFilePath.Location = New System.Drawing.Point(80, 48)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(248, 23)
        Me.lblFilePath.TabIndex = 2
        Me.lblFilePath.Visible = False
        '
        'btnLocateURL
        '
        Me.btnLocateURL.BackColor = System.Drawing.SystemColors.Control
        Me.btnLocateURL.Location = New System.Drawing.Point(8, 120)
        Me.btnLocateURL.Name = "btnLocateURL"
        Me.btnLocateURL.Size = New System.Drawing.Size(112, 28)
        Me.btnLocateURL.TabIndex = 0
        Me.btnLocateURL.Text = "Internet"
        '
        'OpenFileDialog1
        '
        '
        'FilePicker
        '
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.DockPadding.Top = 5
        Me.Name = "FilePicker"
        Me.Size = New System.Drawing.Size(640, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.PanelLocalBrowser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
