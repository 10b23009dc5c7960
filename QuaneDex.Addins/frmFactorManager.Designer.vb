Partial Public Class frmFactorManager
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents WorkSpace As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WorkSpace = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'WorkSpace
        '
        Me.WorkSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkSpace.Location = New System.Drawing.Point(0, 0)
        Me.WorkSpace.Name = "WorkSpace"
        Me.WorkSpace.Size = New System.Drawing.Size(628, 445)
        Me.WorkSpace.TabIndex = 1
        Me.WorkSpace.TabStop = False
        '
        'frmFactorManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(628, 445)
        Me.Controls.Add(Me.WorkSpace)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFactorManager"
        Me.ShowInTaskbar = False
        Me.Text = "Risk Factor Manager"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
