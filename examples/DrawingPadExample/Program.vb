' Draw with the left mouse button; Save writes drawing.png to the current folder, Clear empties the pad.
Module Program
    Sub Main()
        Dim Pad As New RALMETEC.Controls.Drawing.DrawingPad.DrawingPad
        Pad.Dock = DockStyle.Fill
        Pad.ForeColor = Color.DarkBlue
        Pad.PenWidth = 4
        Pad.CapStart = Drawing2D.LineCap.Round
        Pad.CapEnd = Drawing2D.LineCap.Round
        Dim Tools As New FlowLayoutPanel
        Tools.Dock = DockStyle.Top
        Tools.Height = 32
        Dim Save As New Button
        Save.Text = "Save"
        ' SaveImage's Boolean result picks the message. The relative path resolves against the
        ' process's current folder.
        AddHandler Save.Click, Sub() MsgBox(If(Pad.SaveImage("drawing.png", Imaging.ImageFormat.Png), "Saved drawing.png", "Could not save"))
        Dim Clear As New Button
        Clear.Text = "Clear"
        AddHandler Clear.Click, Sub() Pad.ClearCanvas()
        Tools.Controls.AddRange(New Control() {Save, Clear})
        Dim Window As New Form
        Window.Text = "DrawingPad"
        Window.Size = New Size(600, 450)
        ' Pad is added before Tools because docking lays out later-added controls first. Tools
        ' takes the top strip, and Pad fills what remains instead of lying under the buttons.
        Window.Controls.Add(Pad)
        Window.Controls.Add(Tools)
        Application.Run(Window)
    End Sub
End Module
