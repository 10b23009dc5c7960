' Paints GDI+ shapes onto a caller's Graphics: rounded rectangles, stadium-shaped capsules,
' vertical gradient bands, curved end caps and a shaded cut-out strip. GetRoundedRect builds the
' outline path and hands off to GetCapsule when the corners would overlap. Shading colours come
' from a base colour through LightenColor or DarkenColor, which blend toward white or black via
' ColorCombine and GammaCombine. Several entry points clear the whole surface first, so they must
' run before any overlay; DrawMasterDesign3 relies on this by painting DrawMasterDesign2 before
' DrawCutOutDesign.
Imports System.Drawing.Drawing2D
Public Class GraphicsHelper
    ''' <summary>
    ''' Builds a stadium outline from two semicircles whose bounding square has the shorter side as
    ''' its edge; the path joins the arcs with straight lines. For a 100x20 rect, Radius is 20 and
    ''' the arc squares sit at x=0 and x=80.
    ''' </summary>
    Private Function GetCapsule(ByVal BaseRect As RectangleF) As GraphicsPath

        'render the opposite rounding of a linear design, higher than wider
        'or wider than higher
        Dim Radius As Single
        Dim Diameter As RectangleF
        Dim Path As New GraphicsPath
        With Path

            Try

                If BaseRect.Width > BaseRect.Height Then
                    'high capsule
                    Radius = BaseRect.Height
                    Diameter = New RectangleF(BaseRect.Location, New SizeF(Radius, Radius))
                    ' GDI+ angles run clockwise from the x-axis, so starting at 90 (bottom) and
                    ' sweeping 180 traces the left half; the next arc starting at 270 (top) traces
                    ' the right half.
                    .AddArc(Diameter, 90, 180)
                    Diameter.X = BaseRect.Right - Radius
                    .AddArc(Diameter, 270, 180)
                ElseIf BaseRect.Height > BaseRect.Width Then
                    'wide capsule
                    Radius = BaseRect.Width
                    Diameter = New RectangleF(BaseRect.Location, New SizeF(Radius, Radius))
                    ' Starting at 180 (left) traces the top half, and starting at 0 traces the
                    ' bottom half, so the two arcs cap the short ends of a tall rect.
                    .AddArc(Diameter, 180, 180)
                    Diameter.Y = BaseRect.Bottom - Radius
                    .AddArc(Diameter, 0, 180)
                Else
                    ' A square rect has no long axis, so it becomes a plain circle.
                    .AddEllipse(BaseRect)
                End If
            Catch
                'Arc can return cryptic errors
                .AddEllipse(BaseRect)
            Finally
                ' Closing the figure here runs on every branch, including the fallback ellipse.
                .CloseFigure()
            End Try

        End With
        Return Path
    End Function

    ''' <summary>
    ''' Adds four quarter arcs clockwise from the top-left corner, each in a square of side
    ''' 2*Radius; the path draws the straight sides between consecutive arcs and CloseFigure adds
    ''' the left side.
    ''' </summary>
    Private Function GetRoundedRect(ByVal BaseRect As RectangleF, ByVal Radius As Single) As GraphicsPath

        'if corners are ovelapping, just draw a capsule
        If Radius >= (Math.Min(BaseRect.Width, BaseRect.Height) / 2.0) Then
            ' For a 40x20 rect, any Radius of 10 or more ends up here.
            Return GetCapsule(BaseRect)
        End If

        'create the arc for the rectangle sides and declare
        'a graphics path object for the drawing
        Dim Diameter As New RectangleF(BaseRect.Location, New SizeF(Radius * 2, Radius * 2))
        Dim Path As New GraphicsPath
        With Path

            'top left arc
            .AddArc(Diameter, 180, 90)

            'top right arc
            Diameter.X = BaseRect.Right - (Radius * 2)
            .AddArc(Diameter, 270, 90)

            'bottom right arc
            Diameter.Y = BaseRect.Bottom - (Radius * 2)
            .AddArc(Diameter, 0, 90)

            'bottom left arc
            Diameter.X = BaseRect.Left
            .AddArc(Diameter, 90, 90)

            .CloseFigure()

        End With
        Return Path

    End Function
    ''' <summary>
    ''' Outline-only form of the overload below.
    ''' </summary>
    Public Sub DrawRoundedSquare(ByVal e As Graphics, ByVal r As Rectangle, ByVal c As Color, ByVal width As Integer, ByVal Radius As Integer)
        DrawRoundedSquare(e, r, c, width, Radius, False)
    End Sub
    ''' <summary>
    ''' Clears the entire surface to white first, so anything drawn earlier is erased. The integer
    ''' Rectangle is copied into a RectangleF for the path, and Fill selects between a solid fill
    ''' and an outline of the given pen width.
    ''' </summary>
    Public Sub DrawRoundedSquare(ByVal e As Graphics, ByVal r As Rectangle, ByVal c As Color, ByVal width As Integer, ByVal Radius As Integer, ByVal Fill As Boolean)
        e.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.SmoothingMode = SmoothingMode.AntiAlias

        e.Clear(Color.White)

        Dim p As New Pen(New SolidBrush(c))
        p.Width = width
        'The default pen in vb isnt the same as in c# 
        'I'm not sure, the default might have changed. But, for some
        'reason the default in vb is Dot while in c# it is Solid.
        'To be sure, set it to solid. Alternatively Ihave seen some
        'rounding problems because of this.
        p.DashStyle = DashStyle.Solid

        If Fill Then
            e.FillPath(New SolidBrush(c), GetRoundedRect(New RectangleF(New PointF(r.Location.X, r.Location.Y), New SizeF(r.Width, r.Height)), Radius))
        Else
            e.DrawPath(p, GetRoundedRect(New RectangleF(New PointF(r.Location.X, r.Location.Y), New SizeF(r.Width, r.Height)), Radius))
        End If
    End Sub
    ''' <summary>
    ''' Clears to c1, paints a vertical c1-to-c2 gradient over Area, then adds a left cap in c1 and
    ''' a right cap in c2 on top of it.
    ''' </summary>
    Public Sub DrawMasterDesign(ByVal e As Graphics, ByVal Area As Rectangle, ByVal c1 As Color, ByVal c2 As Color)
        e.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.SmoothingMode = SmoothingMode.AntiAlias
        e.Clear(c1)

        'draw the background
        DrawGradient(e, Area, c1, c2)

        'draw the end caps
        DrawEndCap(e, Area, c1, True)
        DrawEndCap(e, Area, c2, False)
    End Sub

    Public Sub DrawMasterDesign3(ByVal e As Graphics, ByVal Area As Rectangle, ByVal CutOut As Rectangle, ByVal c As Color)
        e.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.SmoothingMode = SmoothingMode.AntiAlias
        ' DrawMasterDesign2 clears the surface, so the cut-out has to be drawn after it.
        DrawMasterDesign2(e, Area, c)
        DrawCutOutDesign(e, CutOut, c)
    End Sub
    Public Sub DrawCutOutDesign(ByVal e As Graphics, ByVal CutOut As Rectangle, ByVal c As Color)
        Dim fill As Brush


        ' With f = 2, each end triangle is inset by half the strip height. For CutOut
        ' (0,0,100,20), LeftPoints are (10,0),(0,10),(10,20) and RightPoints are
        ' (90,20),(100,10),(90,0).
        Dim DarkColor As Color = DarkenColor(c, 70)
        Dim f As Single = 2.0
        Dim leftside As Rectangle
        Dim rightside As Rectangle

        Dim LeftPoints() As Point
        LeftPoints = New Point(2) {New Point(CutOut.X + (CutOut.Height / f), CutOut.Y), _
                                    New Point(CutOut.X, CutOut.Y + (CutOut.Height / 2)), _
                                    New Point(CutOut.X + (CutOut.Height / f), CutOut.Bottom)}

        Dim RightPoints() As Point
        RightPoints = New Point(2) {New Point(CutOut.Right - (CutOut.Height / f), CutOut.Bottom), _
                                New Point(CutOut.Right, CutOut.Y + (CutOut.Height / 2)), _
                                New Point(CutOut.Right - (CutOut.Height / f), CutOut.Y)}


        ' RightPoints(0) is the bottom point, so the height comes out as CutOut.Height + 4. For
        ' the example above, the band is (11,1,79,24).
        rightside = New Rectangle(LeftPoints(0).X + 1, LeftPoints(0).Y + 1, RightPoints(0).X - LeftPoints(0).X - 1, RightPoints(0).Y - LeftPoints(0).Y + 4)


        ' Dark band with a lighter line along its bottom edge and a two-pixel black line along its
        ' top.
        e.FillRectangle(New SolidBrush(DarkColor), rightside)
        e.DrawLine(New Pen(LightenColor(DarkColor, 50)), rightside.X, rightside.Y + rightside.Height, rightside.X + rightside.Width, rightside.Y + rightside.Height)
        e.DrawLine(New Pen(Color.Black), rightside.X, rightside.Y, rightside.X + rightside.Width, rightside.Y)
        e.DrawLine(New Pen(Color.Black), rightside.X, rightside.Y + 1, rightside.X + rightside.Width, rightside.Y + 1)


        leftside.Y = LeftPoints(0).Y
        leftside.Width = Math.Abs(LeftPoints(0).X - LeftPoints(1).X)
        leftside.Height = CutOut.Height + 1
        ' Half-width ellipse centred on the band's left edge: width 10, height 21, X = 11 - 5 - 1
        ' = 5.
        leftside.X = (rightside.X - (leftside.Width / 2)) - 1
        fill = New LinearGradientBrush(leftside, DarkColor, Color.White, LinearGradientMode.Horizontal)
        ' Start 90 with sweep 180 fills the ellipse's left half in black.
        e.FillPie(New SolidBrush(Color.Black), leftside, 90, 180)


        ' Moves the same ellipse to the band's right edge: X = 11 + (79 - 5) - 1 = 84.
        leftside.X = (rightside.X + (rightside.Width - (leftside.Width / 2))) - 1

        fill = New LinearGradientBrush(leftside, DarkColor, Color.Black, LinearGradientMode.Horizontal)
        ' The negative sweep runs counterclockwise from the bottom through 0, filling the right
        ' half in white.
        e.FillPie(New SolidBrush(Color.White), leftside, 90, -180)
    End Sub

    ''' <summary>
    ''' Clears to c, then paints three bands. For Area height 100, they cover y 0–5 (white to
    ''' LightColor2), 5–40 (LightColor2 to LightColor) and 50–100 (c to DarkColor); the 40–50 stripe
    ''' keeps the plain cleared colour.
    ''' </summary>
    Public Sub DrawMasterDesign2(ByVal e As Graphics, ByVal Area As Rectangle, ByVal c As Color)

        e.Clear(c)
        e.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.SmoothingMode = SmoothingMode.AntiAlias

        Dim LightColor As Color = LightenColor(c, 20)
        ' LightColor2 is blended from LightColor rather than from c, so it sits further toward
        ' white.
        Dim LightColor2 As Color = LightenColor(LightColor, 40)
        Dim DarkColor As Color = DarkenColor(c, 70)

        'draw the goofy background
        DrawGradient(e, New Rectangle(Area.X, Area.Y, Area.Width, (0.05 * Area.Height)), Color.White, LightColor2)
        DrawGradient(e, New Rectangle(Area.X, (Area.Y + (0.05 * Area.Height)), Area.Width, (0.35 * Area.Height)), LightColor2, LightColor)
        DrawGradient(e, New Rectangle(Area.X, (Area.Y + (0.5 * Area.Height)), Area.Width, (0.5 * Area.Height)), c, DarkColor)

    End Sub

    ''' <summary>
    ''' Fills Area with c1 at the top fading to c2 at the bottom. Any exception from creating the
    ''' brush or filling is swallowed, leaving that area unpainted.
    ''' </summary>
    Public Sub DrawGradient(ByVal e As Graphics, ByVal Area As Rectangle, ByVal c1 As Color, ByVal c2 As Color)
        Dim fill As Brush
        Try
            fill = New LinearGradientBrush(Area, c1, c2, LinearGradientMode.Vertical)
            e.FillRectangle(fill, Area)
        Catch
        Finally
            If fill IsNot Nothing Then fill.Dispose()
        End Try
    End Sub

    Private Function LightenColor(ByVal c As Color, ByVal Percentage As Integer) As Color
        'send the lighter color first so the mid tones will be lighter
        Return ColorCombine(c, Color.White, Percentage / 100.0)
    End Function

    Private Function DarkenColor(ByVal c As Color, ByVal Percentage As Integer) As Color
        Return ColorCombine(c, Color.Black, Percentage / 100.0)
    End Function

    ''' <summary>
    ''' Blends each RGB channel separately with weight opacity on c2. Input alpha is dropped: the
    ''' three-argument FromArgb yields a fully opaque colour.
    ''' </summary>
    Private Function ColorCombine(ByVal c1 As Color, ByVal c2 As Color, ByVal opacity As Double) As Color
        If opacity < 0.0 Then opacity = 0.0
        If opacity > 1.0 Then opacity = 1.0
        Return Color.FromArgb(GammaCombine(c1.R, c2.R, opacity), GammaCombine(c1.G, c2.G, opacity), _
               GammaCombine(c1.B, c2.B, opacity))
    End Function

    ''' <summary>
    ''' Blends in linear light: both values are raised to 2.2, mixed, then taken back with the 1/2.2
    ''' power. Example: v1=0, v2=255, a=0.5 gives 0.5^(1/2.2) ≈ 0.73, then 0.73*255 + 0.5 ≈ 186.6,
    ''' which becomes 187 rather than the plain average 128.
    ''' </summary>
    Private Function GammaCombine(ByVal v1 As Integer, ByVal v2 As Integer, ByVal a As Double) As Integer
        'quazi gamma corrected "partial coverage" algorithm
        'based on regular alpha blending, but performed in gamma space
        'and with part of area correction added
        Dim d1 As Double = v1 / 255.0
        Dim d2 As Double = v2 / 255.0
        Dim gamma As Double = 2.2
        Dim result As Integer = CInt(((((d1 ^ gamma * (1 - a)) + (d2 ^ gamma * a)) ^ (1 / gamma)) * 255.0) + 0.5)
        If result > 255 Then result = 255
        Return result
    End Function

    ''' <summary>
    ''' Fits a closed cardinal spline through an edge's two corners and a midpoint inset by
    ''' Height/4, giving a rounded wedge that bulges into Area. For Area (0,0,200,40), the left
    ''' points are (0,0),(10,20),(0,40).
    ''' </summary>
    Public Sub DrawEndCap(ByVal e As Graphics, ByVal Area As Rectangle, ByVal c As Color, ByVal LeftSide As Boolean)

        Dim Cut As Integer = 4
        Dim cp1() As Point = {New Point(Area.X, Area.Y), _
                                New Point((Area.X + (Area.Height / Cut)), (Area.Y + Area.Height / 2)), _
                                New Point(Area.X, Area.Bottom)}

        Dim cp2() As Point = {New Point((Area.Right), (Area.Y)), _
                                New Point(Area.Right - (Area.Height / Cut), (Area.Y + Area.Height / 2)), _
                                New Point((Area.Right), (Area.Bottom))}


        e.FillClosedCurve(New SolidBrush(c), If(LeftSide, cp1, cp2))
    End Sub

End Class
