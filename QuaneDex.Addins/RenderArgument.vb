' Holds drawing settings in plain fields: a Graphics, two rectangles, a flag, an integer scroll
' value and a redraw mode that starts as Full.
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Friend Class RenderArgument
    Friend Enum EnumRedrawMode
        Full
        VisibleOnly
    End Enum
    Friend Graphics As Graphics
    Friend WorkSpace As Rectangle
    Friend ParentBounds As Rectangle
    Friend DrawCollapsedItems As Boolean
    Friend ScrollValue As Integer
    Friend DrawMode As EnumRedrawMode = EnumRedrawMode.Full
End Class
