' Base class for the risk tree's rows. It holds each row's title, risk percentage, factor,
' expansion and selection state, and paints the row with GDI+ as a rounded gradient box with an
' expand/collapse glyph and a colored half-disc. Drawing methods record screen rectangles
' (CurrentBounds, ExpansionBounds, TitleBounds) that the mouse handlers later hit-test, so clicks
' only land correctly on rows that have been drawn. Group rows and child rows share this code and
' branch on IsGroupItem, and child rows are cast to RiskItem to reach their parent group. User
' actions are passed to RiskApplication, which marks the document dirty and redraws.
Option Strict On


''' <summary>
''' Per-row paint settings: the gradient's top and bottom colors and the title font, filled in by
''' the Style property.
''' </summary>
Friend Class Style
    Friend TopColor As Color
    Friend BottomColor As Color
    Friend Font As Font

End Class

Partial Public Class RiskRenderableBase
    Inherits RiskBase

    ''' <summary>
    ''' Row height in pixels returned by Height, which GetNextDrawBounds uses to stack rows.
    ''' </summary>
    Friend Const StandardHeight As Integer = 26

    Public Key As String
    Public Title As String
    Public Enabled As Boolean = True
    Public Rank As Integer = 0
    Public Factor As Integer = 1
    Public Expanded As Boolean
    Friend Selected As Boolean
    ''' <summary>
    ''' Risk percentage shown in titles. DrawIndicator uses it as a pixel column in a 101-pixel
    ''' bitmap, so it must stay between 0 and 100.
    ''' </summary>
    Friend Risk As Integer = 0
    Private _CurrentHeight As Integer
    Private _Style As Style

    Friend Overridable Sub Activate()
        Enabled = True
    End Sub

    Friend Overridable Sub DeActivate()
        Enabled = False

    End Sub

    Friend Overridable Sub ReissueKey()
        SetNewKey()

    End Sub

    ''' <summary>
    ''' Copies state by turning e into a data set and loading that into this instance, so only what
    ''' ToDataSet carries is copied.
    ''' </summary>
    Friend Overridable Sub CopyFrom(ByVal e As RiskRenderableBase)
        FromDataSet(e.ToDataSet)
    End Sub

    Friend Overridable Function Copy() As RiskRenderableBase
        Dim o As New RiskRenderableBase
        o.CopyFrom(Me)
        Return o
    End Function

    Friend Overridable Function CalculateRisk() As AveragerItem
        Return New AveragerItem
    End Function

    ''' <summary>
    ''' With the dash the result ends in a space: Title "Fire" and Risk 40 give "Fire - 40% Risk ",
    ''' or "Fire 40% Risk" when ExcludeDash is True.
    ''' </summary>
    Friend Overridable Function GetRiskTitle(ByVal ExcludeDash As Boolean) As String
        If ExcludeDash Then
            Return Title & " " & Risk & "% Risk"
        Else
            Return Title & " - " & Risk & "% Risk "
        End If
    End Function

    Friend Overridable Function GetFactorTitle() As String
        Return Factor & " x Factor"

    End Function

    Friend Overridable Function GetRiskTitle() As String
        Return GetRiskTitle(False)

    End Function

    ''' <summary>
    ''' Moves the bounds far off-screen with zero size. A zero-size Rectangle contains no point, so
    ''' hit tests fail until the row is laid out again.
    ''' </summary>
    Friend Sub InvalidateCurrentBounds()
        CurrentBounds = New Rectangle(-10000, -10000, 0, 0)

    End Sub

    Friend Overridable Function HasSubItems() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' On first read this creates the Style, and every read reapplies the font and colors for the
    ''' row kind. Group rows get bold Arial 10 from light blue, other rows regular Arial 10 from
    ''' beige, both fading to white, and this replaces anything set on the object.
    ''' </summary>
    Friend Overridable Property Style() As Style
        Get
            If _Style Is Nothing Then _Style = New Style
            If IsGroupItem() Then
                With _Style
                    .Font = New Font(New FontFamily("Arial"), 10, FontStyle.Bold)
                    .TopColor = Color.LightBlue
                    .BottomColor = Color.White
                End With
            Else
                With _Style
                    .Font = New Font(New FontFamily("Arial"), 10, FontStyle.Regular)
                    .TopColor = Color.Beige
                    .BottomColor = Color.White
                End With
            End If
            Return _Style
        End Get


        Set(ByVal o As Style)
            _Style = o
        End Set

    End Property

    Friend CurrentBounds As Rectangle

    ''' <summary>
    ''' Area of the title text; DoubleClick starts label editing only for points inside it.
    ''' </summary>
    Friend TitleBounds As New Rectangle
    ''' <summary>
    ''' Hit box of the expand/collapse glyph, set by DrawExpansionArrow and read by MouseDown,
    ''' DoubleClick and DrawIndicator.
    ''' </summary>
    Friend ExpansionBounds As Rectangle
    Friend Overridable Sub SelectAll()
        Selected = True
    End Sub

    Friend Overridable Sub DeSelectAll()
        Selected = False
    End Sub

    Friend Sub DrawRoundedRectangle(ByVal e As Graphics, ByVal r As Rectangle, ByVal c As Color, ByVal radius As Integer, ByVal fill As Boolean)

        Dim b As Drawing2D.GraphicsPath = ConvertToRounded(r.X, r.Y, r.Width, r.Height, radius)
        If fill Then
            e.FillPath(New SolidBrush(c), b)
        Else
            e.DrawPath(New Pen(c), b)
        End If
    End Sub

    Friend Function ConvertToRounded(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single) As Drawing2D.GraphicsPath
        Return ConvertToRounded(x, y, width, height, 6)
    End Function

    ''' <summary>
    ''' Builds a closed path clockwise from the top-left. Each straight edge is followed by a
    ''' quarter arc in a square radius*2 wide, starting at 270, 0, 90 and 180 degrees for the
    ''' top-right, bottom-right, bottom-left and top-left corners.
    ''' </summary>
    Friend Function ConvertToRounded(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal radius As Single) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath
        With path
            'top of box
            .AddLine(x + radius, y, x + width - (radius * 2), y)
            .AddArc(x + width - (radius * 2), y, radius * 2, radius * 2, 270, 90)


            'right of box
            .AddLine(x + width, y + radius, x + width, y + height - (radius * 2))
            .AddArc(x + width - (radius * 2), y + height - (radius * 2), radius * 2, radius * 2, 0, 90)

            'bottom of box
            .AddLine(x + width - (radius * 2), y + height, x + radius, y + height)
            .AddArc(x, y + height - (radius * 2), radius * 2, radius * 2, 90, 90)

            'left of box
            .AddLine(x, y + height - (radius * 2), x, y + radius)
            .AddArc(x, y, radius * 2, radius * 2, 180, 90)
            .CloseFigure()

        End With

        Return path

    End Function

    ''' <summary>
    ''' Places the next row directly under ParentBoundary at the same width: a parent of (0, 0, 200,
    ''' 26) gives (0, 26, 200, Height()).
    ''' </summary>
    Friend Overridable Function GetNextDrawBounds(ByVal ParentBoundary As Rectangle) As Rectangle
        Return New Rectangle(ParentBoundary.X, ParentBoundary.Bottom, ParentBoundary.Width, Height())
    End Function


    Friend Overridable Function GetTotalHeight() As Integer
        Return GetTotalHeight(True)
    End Function

    ''' <summary>
    ''' IncludeCollapsed is ignored here; the base row reports only its own CurrentHeight.
    ''' </summary>
    Friend Overridable Function GetTotalHeight(ByVal IncludeCollapsed As Object) As Integer
        Return CurrentHeight
    End Function

    Friend Property CurrentHeight() As Integer
        Get
            Return _CurrentHeight

        End Get

        Set(ByVal Value As Integer)
            _CurrentHeight = Value
        End Set

    End Property

    ''' <summary>
    ''' A new GUID as 32 hex digits without dashes, used as a row key.
    ''' </summary>
    Private Function CreateGUID() As String
        Return System.Guid.NewGuid.ToString.Replace("-", "")
    End Function

    Friend Sub SetNewKey()
        Key = CreateGUID()

    End Sub

    Friend Overridable Function ToText() As String
        If IsGroupItem() Then
            Return Title & vbNewLine
        Else
            Return "  " & Title & vbNewLine
        End If
    End Function

    Friend Overridable Sub ToHTML(ByVal o As System.Web.UI.HtmlTextWriter)

    End Sub

    Friend Overridable Sub DrawTitle(ByVal e As Graphics)

    End Sub

    ''' <summary>
    ''' Paints a 101-by-1 green-to-red gradient off-screen and takes the pixel at column Risk, so 0
    ''' is green and 100 is red. It reads ExpansionBounds, so DrawExpansionArrow must run first in
    ''' the same paint; the disc sits 16 pixels to the glyph's right.
    ''' </summary>
    Friend Sub DrawIndicator(ByVal g As Graphics)
        Dim bm As New Bitmap(101, 1)
        Dim bmg As Graphics = Graphics.FromImage(bm)
        Dim r As RectangleF = bm.GetBounds(GraphicsUnit.Pixel)
        Dim ie As Rectangle = ExpansionBounds
        ie.Offset(16, 0)
        bmg.FillRectangle(New Drawing2D.LinearGradientBrush(r, Color.Green, Color.Red, Drawing2D.LinearGradientMode.Horizontal), r)
        ' Risk 50 gives 90, so the filled half starts at 270 degrees (straight up) and sweeps
        ' clockwise over the right side. Risk 100 fills the lower half, and Risk 0 becomes -1,
        ' starting at 179 and filling the upper half.
        Dim startAngle As Integer = CType(Me.Risk / 100 * 180, Integer)
        If startAngle = 0 Then startAngle = -1
        Dim c As Color = bm.GetPixel(Me.Risk, 0)

        g.DrawPie(New Pen(c), ie, 0, 360)
        g.FillPie(New SolidBrush(c), ie, startAngle + 180, 180)
    End Sub

    ''' <summary>
    ''' With h at 12 the glyph box is 12 pixels square at 7,5 inside CurrentBounds. Shrinking by 4
    ''' and shifting by -3 puts r at X+8,Y+6, so the bar runs from X+8 to X+20 at Y+12, and the
    ''' collapsed-state vertical bar at X+14 makes it a plus.
    ''' </summary>
    Friend Overridable Sub DrawExpansionArrow(ByVal e As Graphics)
        Dim h As Integer
        Dim HalfHeight As Integer
        h = 12
        HalfHeight = CType(h / 2, Integer)


        ' Set before the early exit, so the hit box stays current even for groups that draw no
        ' glyph.
        ExpansionBounds = New Rectangle(CurrentBounds.X + 7, CurrentBounds.Y + 5, h, h)

        If Me.IsGroupItem And Not Me.HasSubItems Then
            Exit Sub
        End If
        Dim r As Rectangle = ExpansionBounds
        r.Inflate(-4, -4)
        r.Offset(-3, -3)

        e.DrawLine(New Pen(Color.Gray, 2), r.X, r.Y + HalfHeight, r.X + h, r.Y + HalfHeight)
        If Not Expanded Then
            e.DrawLine(New Pen(Color.Gray, 2), r.X + HalfHeight, r.Y, r.X + HalfHeight, r.Y + h)
        End If
    End Sub

    Friend Overridable Sub ReDraw(ByVal e As Graphics)

    End Sub

    Friend Overridable Sub DrawDragDrop(ByVal e As RenderArgument)

    End Sub

    Friend Overridable Sub Draw(ByVal e As RenderArgument)

    End Sub

    Friend Overridable Function IsGroupItem() As Boolean
        Return False
    End Function

    Friend Overridable Function Height() As Integer
        Return StandardHeight
    End Function

    ''' <summary>
    ''' Every press first makes the row's group active: its own key for a group, or its parent's key
    ''' for a child, which must be a RiskItem.
    ''' </summary>
    Friend Overridable Sub MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.IsGroupItem Then
            Me.RiskApplication.Items.ActiveItemKey = Me.Key
        Else
            Me.RiskApplication.Items.ActiveItemKey = CType(Me, RiskItem).Parent.Key
        End If

        ' A right click adds this row to the selection without clearing others, redraws so the
        ' selection shows, then opens the general context menu for it.
        If e.Button = MouseButtons.Right Then
            Me.RiskApplication.Items.SelectItem(Me)
            Me.RiskApplication.Redraw()
            Me.RiskApplication.ShowContextMenu(QuaneDex.Addins.RiskApplication.EnumContextMenu.GeneralRightClick, Me)
        Else
            'toggle button clicked
            If ExpansionBounds.Contains(New Point(e.X, e.Y)) Then
                ToggleExpandCollapse()
            Else
                'click not on toggle button 
                If Me.RiskApplication.SelectedKeys.Alt Then
                    Me.RiskApplication.Items.ToggleSelectItem(Me)

                Else
                    Me.RiskApplication.Items.DeSelectAll()
                    If Me.RiskApplication.RiskFactorEditorIsOpen Then
                        If Me.IsGroupItem Then
                            Me.RiskApplication.EditRiskFactor(Nothing)
                        Else
                            Me.RiskApplication.EditRiskFactor(CType(Me, RiskItem))
                        End If

                    End If
                    Me.RiskApplication.Items.SelectItem(Me)
                End If
                Me.RiskApplication.Redraw()
            End If
        End If
    End Sub

    Friend Overridable Sub MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Friend Overridable Sub MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Friend Overridable Sub Click(ByVal sender As Object, ByVal e As System.EventArgs, ByVal p As Point)

    End Sub

    ''' <summary>
    ''' Fills the rounded path with a vertical gradient from the style's top color (dark gray when
    ''' disabled) to its bottom color. It then outlines it in 1-pixel dark gray, or 2-pixel dark
    ''' blue when selected.
    ''' </summary>
    Friend Overridable Sub DrawBackGround(ByVal g As Graphics)
        Dim c As Color
        Dim r As Rectangle = CurrentBounds
        Dim penSize As Integer

        Dim b As Drawing2D.GraphicsPath = ConvertToRounded(r.X, r.Y, r.Width, r.Height)

        If Enabled Then
            c = Me.Style.TopColor
        Else
            c = Color.DarkGray
        End If

        g.FillPath(New Drawing2D.LinearGradientBrush(r, c, Me.Style.BottomColor, Drawing2D.LinearGradientMode.Vertical), b)
        penSize = 1
        c = Color.DarkGray
        If Selected Then
            c = Color.DarkBlue
            penSize = 2
        End If

        g.DrawPath(New Pen(c, penSize), b)

    End Sub

    ''' <summary>
    ''' A press on the glyph already toggles in MouseDown, so a double-click there changes nothing
    ''' more. Elsewhere outside the title it toggles unless Alt is held.
    ''' </summary>
    Friend Overridable Sub DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal p As Point)
        If TitleBounds.Contains(p) Then
            EditLabel()
        ElseIf Not ExpansionBounds.Contains(p) Then
            If Not Me.RiskApplication.SelectedKeys.Alt Then ToggleExpandCollapse()
        End If

    End Sub

    ''' <summary>
    ''' Marks the document dirty before the label editor opens.
    ''' </summary>
    Friend Sub EditLabel()

        With Me.RiskApplication
            .Dirty()
            .BeginEditLabel(Me)
        End With

    End Sub

    Friend Overridable Sub CollapseAll()
        Expanded = False
    End Sub

    Friend Overridable Sub ExpandAll()
        Expanded = True
    End Sub

    ''' <summary>
    ''' Flips expansion, then marks dirty and redraws so child rows appear or vanish.
    ''' </summary>
    Friend Sub ToggleExpandCollapse()
        Expanded = Not Expanded

        With Me.RiskApplication
            .Dirty()
            .Redraw()
        End With

    End Sub

    ''' <summary>
    ''' A child's parent group is expanded first, so the row is part of the layout before the
    ''' application scrolls to it.
    ''' </summary>
    Friend Sub ScrollIntoView()
        If Not Me.IsGroupItem Then
            CType(Me, RiskItem).Parent.Expanded = True
        End If
        Me.RiskApplication.ScrollIntoView(Me)
    End Sub

    Public Sub New()
        InvalidateCurrentBounds()
    End Sub

End Class
