Partial Friend Class frmProxySettings
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub


	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Private WithEvents SettingUsername As System.Windows.Forms.TextBox
	Private WithEvents SettingPassword As System.Windows.Forms.TextBox
	Private WithEvents SettingAddress As System.Windows.Forms.TextBox
	Private WithEvents lbl1 As System.Windows.Forms.Label
	Private WithEvents btnOK As System.Windows.Forms.Button
	Private WithEvents Label1 As System.Windows.Forms.Label
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label3 As System.Windows.Forms.Label
	Private WithEvents SettingPort As System.Windows.Forms.TextBox
	Friend WithEvents cbUseProxy As System.Windows.Forms.CheckBox
	Private WithEvents Credentials As System.Windows.Forms.GroupBox
	Private WithEvents SettingDomain As System.Windows.Forms.TextBox
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents btnCancel As System.Windows.Forms.Button
	Private WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCopyDefaultProxy As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.SettingUsername = New System.Windows.Forms.TextBox()
		Me.SettingPassword = New System.Windows.Forms.TextBox()
		Me.lbl1 = New System.Windows.Forms.Label()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.SettingAddress = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.SettingPort = New System.Windows.Forms.TextBox()
		Me.Credentials = New System.Windows.Forms.GroupBox()
		Me.btnCopyDefaultProxy = New System.Windows.Forms.Button()
		Me.cbUseProxy = New System.Windows.Forms.CheckBox()
		Me.SettingDomain = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.btnHelp = New System.Windows.Forms.Button()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.Credentials.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'SettingUsername
		'
		Me.SettingUsername.Location = New System.Drawing.Point(88, 44)
		Me.SettingUsername.Name = "SettingUsername"
		Me.SettingUsername.Size = New System.Drawing.Size(236, 20)
		Me.SettingUsername.TabIndex = 0
		Me.SettingUsername.Text = ""
		'
		'SettingPassword
		'
		Me.SettingPassword.Location = New System.Drawing.Point(88, 72)
		Me.SettingPassword.Name = "SettingPassword"
		Me.SettingPassword.PasswordChar = Microsoft.VisualBasic.ChrW(42)
		Me.SettingPassword.Size = New System.Drawing.Size(236, 20)
		Me.SettingPassword.TabIndex = 1
		Me.SettingPassword.Text = ""
		'
		'lbl1
		'
		Me.lbl1.Location = New System.Drawing.Point(12, 44)
		Me.lbl1.Name = "lbl1"
		Me.lbl1.Size = New System.Drawing.Size(64, 16)
		Me.lbl1.TabIndex = 2
		Me.lbl1.Text = "Username"
		'
		'btnOK
		'
		Me.btnOK.Enabled = False
		Me.btnOK.Location = New System.Drawing.Point(188, 356)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 24)
		Me.btnOK.TabIndex = 3
		Me.btnOK.Text = "&OK"
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(272, 356)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 24)
		Me.btnCancel.TabIndex = 4
		Me.btnCancel.Text = "&Cancel"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 72)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(64, 16)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "Password"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 60)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(64, 20)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "Address"
		'
		'SettingAddress
		'
		Me.SettingAddress.Location = New System.Drawing.Point(84, 64)
		Me.SettingAddress.Name = "SettingAddress"
		Me.SettingAddress.Size = New System.Drawing.Size(236, 20)
		Me.SettingAddress.TabIndex = 6
		Me.SettingAddress.Text = ""
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(12, 92)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(64, 16)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "Port"
		'
		'SettingPort
		'
		Me.SettingPort.Location = New System.Drawing.Point(84, 92)
		Me.SettingPort.Name = "SettingPort"
		Me.SettingPort.Size = New System.Drawing.Size(76, 20)
		Me.SettingPort.TabIndex = 8
		Me.SettingPort.Text = ""
		'
		'Credentials
		'
		Me.Credentials.Controls.Add(Me.btnCopyDefaultProxy)
		Me.Credentials.Controls.Add(Me.cbUseProxy)
		Me.Credentials.Controls.Add(Me.SettingAddress)
		Me.Credentials.Controls.Add(Me.Label2)
		Me.Credentials.Controls.Add(Me.Label3)
		Me.Credentials.Controls.Add(Me.SettingPort)
		Me.Credentials.Location = New System.Drawing.Point(8, 12)
		Me.Credentials.Name = "Credentials"
		Me.Credentials.Size = New System.Drawing.Size(340, 164)
		Me.Credentials.TabIndex = 10
		Me.Credentials.TabStop = False
		Me.Credentials.Text = "Proxy Credentials"
		'
		'btnCopyDefaultProxy
		'
		Me.btnCopyDefaultProxy.Location = New System.Drawing.Point(96, 128)
		Me.btnCopyDefaultProxy.Name = "btnCopyDefaultProxy"
		Me.btnCopyDefaultProxy.Size = New System.Drawing.Size(228, 23)
		Me.btnCopyDefaultProxy.TabIndex = 13
		Me.btnCopyDefaultProxy.Text = "Copy proxy settings from Internet Explorer."
		'
		'cbUseProxy
		'
		Me.cbUseProxy.Location = New System.Drawing.Point(84, 32)
		Me.cbUseProxy.Name = "cbUseProxy"
		Me.cbUseProxy.Size = New System.Drawing.Size(172, 24)
		Me.cbUseProxy.TabIndex = 12
		Me.cbUseProxy.Text = "Use Proxy Settings"
		'
		'SettingDomain
		'
		Me.SettingDomain.Location = New System.Drawing.Point(88, 104)
		Me.SettingDomain.Name = "SettingDomain"
		Me.SettingDomain.Size = New System.Drawing.Size(236, 20)
		Me.SettingDomain.TabIndex = 10
		Me.SettingDomain.Text = ""
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(12, 104)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(64, 16)
		Me.Label4.TabIndex = 11
		Me.Label4.Text = "Domain"
		'
		'btnHelp
		'
		Me.btnHelp.Location = New System.Drawing.Point(12, 356)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(75, 24)
		Me.btnHelp.TabIndex = 11
		Me.btnHelp.Text = "Help"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.SettingPassword)
		Me.GroupBox1.Controls.Add(Me.SettingDomain)
		Me.GroupBox1.Controls.Add(Me.lbl1)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.SettingUsername)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 192)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(340, 144)
		Me.GroupBox1.TabIndex = 10
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Network Credentials  ( optional for some networks )"
		'
		'frmProxySettings
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(354, 391)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.Credentials)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmProxySettings"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Proxy and Network Settings"
		Me.Credentials.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region
End Class
