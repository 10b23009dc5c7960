Partial Class DrawingPad
	Inherits System.Windows.Forms.UserControl

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents picCanvas As System.Windows.Forms.PictureBox
	Private components As System.ComponentModel.IContainer

	' Required method for Designer support - do not modify 
	' the contents of this method with the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.picCanvas = New System.Windows.Forms.PictureBox
		Me.SuspendLayout()
		' 
		' picCanvas
		' 
		Me.picCanvas.BackColor = System.Drawing.Color.White
		Me.picCanvas.Dock = System.Windows.Forms.DockStyle.Fill
		Me.picCanvas.Location = New System.Drawing.Point(0, 0)
		Me.picCanvas.Name = "picCanvas"
		Me.picCanvas.Size = New System.Drawing.Size(552, 344)
		Me.picCanvas.TabIndex = 0
		Me.picCanvas.TabStop = False
		' 
		' DrawingPad
		' 
		Me.Controls.Add(Me.picCanvas)
		Me.Name = "DrawingPad"
		Me.Size = New System.Drawing.Size(552, 344)
		Me.ResumeLayout(False)

	End Sub

End Class
