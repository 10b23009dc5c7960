' Draws and edits one risk entry inside a group. Each entry has a rank slider and a factor graph.
' Draw works out the bounds from the parent's layout, and ReDraw paints them. The expanded view
' records the slider, thumb and factor-box rectangles, and the mouse handlers later test clicks
' against them. A slider press stores a baseline rank, and AdjustRankBy moves the rank from that
' baseline while dragging. CalculateRisk turns the rank and factor into this item's Risk value.
Imports System.Drawing.Drawing2D

Public Class RiskItem
    Inherits RiskRenderableBase
    Public Group As String

    Private _Parent As RiskGroup
    Friend Range As New Range

    ''' <summary>
    ''' There are five control points, spaced across 0..100 in X. Both FactorPointsList and the
    ''' editor's point labels read them.
    ''' </summary>
    Friend FactorPoints() As Point = _
        {New Point(0, 1), _
         New Point(25, 1), _
         New Point(50, 1), _
         New Point(75, 1), _
         New Point(100, 1)}

    ''' <summary>
    ''' Serialises the points as "x,y" pairs joined by ";". The defaults give
    ''' "0,1;25,1;50,1;75,1;100,1".
    ''' </summary>
    Public Property FactorPointsList() As String
        Get
            Dim s As String
            Dim s2 As String
            Dim n As Integer
            For n = 0 To FactorPoints.Length - 1
                s2 = FactorPoints(n).X & "," & FactorPoints(n).Y

                ' A Nothing test also matches an empty string, so this catches the first pair
                ' whether s is Nothing or empty.
                If s = Nothing Then
                    s = s2
                Else
                    s = s & ";" & s2
                End If
            Next
            Return s
        End Get
        Set(ByVal Value As String)
            ' An empty or Nothing value leaves the points unchanged. Otherwise, each point reads
            ' the pair at its own index, and any extra pairs are ignored.
            If Value = Nothing Then Exit Property
            Dim values() As String = Value.Split(New Char() {";"c})

            Dim n As Integer
            For n = 0 To FactorPoints.Length - 1
                FactorPoints(n).X = CInt(values(n).Split(New Char() {","c})(0))
                FactorPoints(n).Y = CInt(values(n).Split(New Char() {","c})(1))
            Next

        End Set
    End Property

    ''' <summary>
    ''' Setting the parent also copies its Key into Group, so the value assigned must not be
    ''' Nothing.
    ''' </summary>
    Friend Property Parent() As RiskGroup
        Get
            Return _Parent
        End Get
        Set(ByVal Value As RiskGroup)
            _Parent = Value
            Group = _Parent.Key
        End Set
    End Property

    Friend SliderBounds As Rectangle
    Friend SliderPartBounds As Rectangle

    Friend RiskFactorEditorBounds As Rectangle

    ''' <summary>
    ''' Each new item, copies included, gets its own key.
    ''' </summary>
    Public Sub New()
        SetNewKey()
    End Sub

    Friend Overrides Function IsGroupItem() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The expanded height of 78 leaves room under the title row for the slider and the factor box.
    ''' </summary>
    Friend Overrides Function Height() As Integer
        If Expanded Then Return 78
        Return StandardHeight
    End Function

    ''' <summary>
    ''' An item has no children, so its total height is just its own height.
    ''' </summary>
    Friend Overrides Function GetTotalHeight() As Integer
        Return Height()
    End Function

    ''' <summary>
    ''' The track is 100 pixels wide, so Rank maps one pixel per percent. The same rectangles are
    ''' used again in MouseDown for hit testing.
    ''' </summary>
    Private Sub DrawSlider(ByVal g As Graphics)
        SliderBounds = New Rectangle( _
            CurrentBounds.X + 50, _
            CurrentBounds.Y + StandardHeight + 12, _
               100, 20)


        Dim sliderRect As Rectangle = SliderBounds
        ' The 16-pixel thumb is centred on X + Rank. For example, Rank 40 on a track at X 150
        ' gives a thumb from 182 to 198.
        SliderPartBounds = New Rectangle( _
            sliderRect.X + Rank - 8, sliderRect.Y + 3, 16, 16)

        Dim partRect As Rectangle = Me.SliderPartBounds

        Dim yLine As Integer = CInt(sliderRect.Top + sliderRect.Height / 2)

        Dim pathSlider As New GraphicsPath
        ' A shallow curve along the thumb's bottom, then a line up to the top centre, forms an
        ' upward-pointing marker.
        pathSlider.AddCurve( _
            New Point() _
                {New Point(partRect.X, partRect.Bottom), _
            New Point(CInt(partRect.X + partRect.Width / 2), CInt(partRect.Y + partRect.Height * 0.8)), _
           New Point(partRect.Right, partRect.Bottom)})

        pathSlider.AddLine( _
            partRect.Right, _
            partRect.Bottom, _
            CInt(partRect.X + partRect.Width / 2), _
            partRect.Y)
        pathSlider.CloseFigure()

        Dim sTitle As String = Rank & "% Risk"

        Dim zSize As SizeF = g.MeasureString(sTitle, Style.Font)
        Dim x As Integer = CInt(zSize.Width)
        ' If the label would run past the right end, it is right-aligned instead. With X 150,
        ' label width 50 and Rank 80, the test is 274 > 250, so x = 206. With Rank 20 the test is
        ' 214 ≤ 250, so x = 167.
        If x + Rank + sliderRect.X - 6 > sliderRect.X + sliderRect.Width Then
            x = sliderRect.X + sliderRect.Width - x + 6
        Else
            x = sliderRect.X + Rank - 3
        End If

        g.DrawString( _
                sTitle, _
                Style.Font, _
                New SolidBrush(Color.Black), _
                x, sliderRect.Y - 10)

        g.DrawString("Low", Style.Font, New SolidBrush(Color.Black), sliderRect.X + 3, sliderRect.Bottom - 3)
        g.DrawString("High", Style.Font, New SolidBrush(Color.Black), sliderRect.Right - 32, sliderRect.Bottom - 3)

        g.DrawLine(New Pen(Color.Black, 1), _
            sliderRect.X, _
            sliderRect.Y + 7, _
            sliderRect.X, _
            sliderRect.Bottom + 3)
        g.DrawLine(New Pen(Color.Black, 1), _
            sliderRect.Right, _
            sliderRect.Y + 7, _
            sliderRect.Right, _
            sliderRect.Bottom + 3)
        g.DrawLine(New Pen(Color.Black, 1), _
            sliderRect.X, _
            yLine + 5, _
            sliderRect.Right, _
            yLine + 5)

        ' The thumb is filled last so it sits on top of the track line.
        g.FillPath(New SolidBrush(Color.DarkBlue), pathSlider)
    End Sub

    ''' <summary>
    ''' SimpleStyle draws the small 30×30 factor box on the item. Otherwise, the whole clip area of
    ''' the given Graphics is used as a full editor with grips and point labels.
    ''' </summary>
    Friend Sub DrawRiskFactorGraph(ByVal e As Graphics, ByVal SimpleStyle As Boolean)


        Dim b As Rectangle
        Dim br As Rectangle
        Dim lineBorder As Color = Color.DarkGreen
        Dim lineGrid As Color = Color.Green
        Dim lineData As Color = Color.Black

        Dim lineBorderBack As Color = lineBorder
        Dim lineDataShadow As Color = Color.Red

        If SimpleStyle Then
            ' These bounds are stored so that MouseDown can open the factor menu when the box is
            ' clicked.
            RiskFactorEditorBounds = New Rectangle( _
                CurrentBounds.X + 200, _
                CurrentBounds.Y + 36, _
                30, _
                30)
            b = RiskFactorEditorBounds

            lineBorderBack = Color.DarkGray

            ' A zero factor gets a light grey fill, so an unset factor stands out from a set one.
            If Factor = 0 Then
                lineData = Color.LightGray
            Else
                lineData = Style.TopColor
            End If
        Else
            With e.ClipBounds
                b = New Rectangle(CInt(.X), CInt(.Y), CInt(.Width), CInt(.Height))
            End With
        End If

        If SimpleStyle Then
            br = b
            br.Offset(3, 3)
            ' Offsetting a copy by 3,3 and filling it grey makes a drop shadow under the box.
            DrawRoundedRectangle( _
                e, _
                br, _
                Color.DarkGray, _
                6, _
                True)
        End If

        DrawRoundedRectangle( _
            e, _
            b, _
            lineData, _
            6, _
            True)
        DrawRoundedRectangle( _
            e, _
            b, _
            lineBorderBack, _
            6, _
            False)

        e.DrawString( _
                GetFactorTitle(), _
                Style.Font, _
                New SolidBrush(Color.Black), _
               b.Right + 12, _
               b.Y + 12)

        ' The horizontal guide at 75% height is the baseline, the same one GetCurvePoints uses for
        ' a zero factor.
        Dim y As Integer = CInt(b.Y + b.Height * 0.75)
        e.DrawLine(New Pen(lineBorder), b.X, y, b.Right, y)
        e.DrawLine(New Pen(lineBorder), _
                CInt(b.X + b.Width * 0.5), b.Y, _
                CInt(b.X + b.Width * 0.5), b.Bottom)

        ' The curve area is narrowed by 9% of the width on each side, because Inflate applies the
        ' amount to both edges.
        b = GetFactorGraphBounds(b)
        Dim p As Point() = GetCurvePoints(b)

        Try
            'This might generate an e.g ArgumentException, 
            'depends on what you are trying to draw.
            e.DrawCurve(New Pen(lineDataShadow, CSng((Factor / Range.FactorHigh) * 3 + 1)), p)
        Catch
        End Try

        If Not SimpleStyle Then
            With e
                .DrawRectangle(New Pen(lineDataShadow), GetGrip(p(0)))
                .DrawRectangle(New Pen(lineDataShadow), GetGrip(p(1)))
                .DrawRectangle(New Pen(lineDataShadow), GetGrip(p(2)))
                .DrawRectangle(New Pen(lineDataShadow), GetGrip(p(3)))
                .DrawRectangle(New Pen(lineDataShadow), GetGrip(p(4)))
            End With

            e.DrawRectangle(New Pen(lineBorder), b)

            Dim n As Integer
            For n = 0 To FactorPoints.Length - 1
                e.DrawString( _
                            "[ " & FactorPoints(n).Y & " ]", _
                            Style.Font, _
                            New SolidBrush(Color.White), _
                            p(n).X, p(n).Y - 10)
            Next
        End If

    End Sub

    ''' <summary>
    ''' All five points share one height, so the curve is a flat line. It rises from the 75%
    ''' baseline toward the top as Factor nears Range.FactorHigh. For example, with Y 0, height 100
    ''' and Factor equal to FactorHigh, y = 75 - 1*75 = 0.
    ''' </summary>
    Friend Function GetCurvePoints(ByVal r As Rectangle) As Point()
        Dim y As Integer = CInt(r.Y + r.Height * 0.75)
        Dim yRate As Integer = y - r.Y
        Return New Point() { _
                New Point(r.X, y - (Factor / Range.FactorHigh) * yRate), _
            New Point(CInt(r.X + r.Width * 0.25), y - (Factor / Range.FactorHigh) * yRate), _
            New Point(CInt(r.X + r.Width * 0.5), y - (Factor / Range.FactorHigh) * yRate), _
            New Point(CInt(r.X + r.Width * 0.75), y - (Factor / Range.FactorHigh) * yRate), _
            New Point(r.Right, y - (Factor / Range.FactorHigh) * yRate)}
    End Function

    Friend Function GetFactorGraphBounds(ByVal r As Rectangle) As Rectangle
        Dim b As Rectangle = r
        With b
            ' The pen width grows from 1 to 4 pixels as Factor goes from 0 to FactorHigh.
            .Inflate(CInt(-(r.Width * 0.09)), 0)
        End With
        Return b
    End Function

    ''' <summary>
    ''' Gives an 8×8 square centred on the point.
    ''' </summary>
    Friend Function GetGrip(ByVal p As Point) As Rectangle
        Return New Rectangle(p.X - 4, p.Y - 4, 8, 8)
    End Function

    ''' <summary>
    ''' The indicator is drawn last so it stays above the background and any expanded parts.
    ''' </summary>
    Friend Overrides Sub ReDraw(ByVal e As System.Drawing.Graphics)
        DrawBackGround(e)
        DrawTitle(e)
        DrawExpansionArrow(e)
        If Expanded Then
            DrawSlider(e)
            DrawRiskFactorGraph(e, True)
        End If
        DrawIndicator(e)
    End Sub

    Friend Overrides Sub Draw(ByVal e As RenderArgument)

        ' The insets leave 31 pixels on the left and 3 on the right, with 2 pixels at the top and
        ' bottom.
        e.ParentBounds = GetNextDrawBounds(e.ParentBounds)
        CurrentBounds = New Rectangle(e.ParentBounds.X + 31, e.ParentBounds.Y + 2, e.ParentBounds.Width - 34, e.ParentBounds.Height - 4)

        ' Items outside the clip region are neither painted nor registered with the grandparent.
        If e.Graphics.Clip.IsVisible(CurrentBounds) Then
            ReDraw(e.Graphics)
            Parent.Parent.RegisterDrawnItems(Me)
        End If
    End Sub

    Friend Overrides Function GetRiskTitle() As String
        Return MyBase.GetRiskTitle & " [ " & GetFactorTitle() & " ]"
    End Function

    Friend Overrides Sub DrawTitle(ByVal e As System.Drawing.Graphics)
        Dim b As Rectangle
        Dim s As String
        ' The expanded view shows the bare title, because the factor box beside it already shows
        ' the factor title.
        If Expanded Then s = Title Else s = GetRiskTitle()

        b = CurrentBounds
        Dim zSize As Size = Size.Round(e.MeasureString(s, Style.Font))
        ' The title is shifted 38 pixels right and centred vertically in the standard row.
        ' TitleBounds records the measured text area.
        b.Offset(38, CInt((StandardHeight - zSize.Height) / 2))
        TitleBounds = Rectangle.FromLTRB(b.Left, b.Top, b.Left + zSize.Width, b.Top + zSize.Height)

        e.DrawString(s, Style.Font, New SolidBrush(Color.Black), b.X, b.Y)
    End Sub

    ''' <summary>
    ''' The application is reached through three Parent levels: item, group, then the group's
    ''' parent.
    ''' </summary>
    Friend Overrides ReadOnly Property RiskApplication() As RiskApplication
        Get
            Return Parent.Parent.Parent
        End Get
    End Property

    Friend Overrides Sub MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' The factor box is checked first, so a click there with any button opens the factor menu
        ' instead of reaching the slider.
        If RiskFactorEditorBounds.Contains(New Point(e.X, e.Y)) Then
            With RiskApplication
                .Items.SelectItem(Me)
                .Redraw()
                .ShowContextMenu(QuaneDex.Addins.RiskApplication.EnumContextMenu.Factor, Me)
            End With
            Exit Sub
        End If

        ' Right clicks go to the base class before the slider test, so they never move the rank.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MyBase.MouseDown(sender, e)
            Exit Sub
        End If

        ' A press on the track jumps the thumb to the click, and RankOnMouseDown becomes the
        ' baseline for dragging.
        If SliderPartBounds.Contains(New Point(e.X, e.Y)) Or _
            SliderBounds.Contains(New Point(e.X, e.Y)) Then

            ' The track is 100 pixels wide, so the pixel offset of the click is used directly as
            ' the rank.
            Rank = Range.ValidateRank(e.X - SliderBounds.X)
            RankOnMouseDown = Rank

            With RiskApplication
                .CurrentEditingItem = Me
                .ActionMode = QuaneDex.Addins.RiskApplication.EnumActionMode.ChangingRank
                .Redraw()

            End With
        Else
            MyBase.MouseDown(sender, e)
        End If
    End Sub

    Friend Overrides Sub DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal p As System.Drawing.Point)
        ' Double-clicks on the slider are swallowed, so they do not trigger the base behaviour.
        If Not (SliderPartBounds.Contains(p) Or SliderBounds.Contains(p)) Then
            MyBase.DoubleClick(sender, e, p)
        End If
    End Sub

    Private RankOnMouseDown As Integer

    ''' <summary>
    ''' x is added to the rank saved at mouse-down, not to the current rank, so repeated calls
    ''' during a drag do not build on each other. For example, baseline 40 and x 15 give
    ''' ValidateRank(55).
    ''' </summary>
    Friend Sub AdjustRankBy(ByVal x As Single)
        Rank = Range.ValidateRank(CInt(RankOnMouseDown + x))
        Parent.CalculateRisk()

        RiskApplication.RedrawVisible()
    End Sub

    Private Function CalculateRiskFactor() As Integer

        Return Factor
    End Function

    ''' <summary>
    ''' A disabled item adds nothing to the averager, so Risk comes from an empty averager. The
    ''' averager is returned with this item's single entry, or with none.
    ''' </summary>
    Friend Overrides Function CalculateRisk() As AveragerItem
        Dim ta As New AveragerItem
        If Me.Enabled Then

            ta.Add(Rank, CalculateRiskFactor)

        End If
        Risk = CInt(ta.GetRiskAverage)

        Return ta
    End Function

    Friend Overrides Sub ToHTML(ByVal o As System.Web.UI.HtmlTextWriter)
        Dim la As New System.Web.UI.WebControls.Label
        With la
            .Font.Name = Style.Font.Name
            .Font.Bold = Style.Font.Bold
            .Font.Size = System.Web.UI.WebControls.FontUnit.Point(CInt(Style.Font.SizeInPoints))
            .Text = GetRiskTitle()
        End With
        ' The row is indented with non-breaking spaces, so it appears nested under its group in
        ' the HTML output.
        o.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
        la.RenderControl(o)
        o.Write("<br>")
    End Sub

    Friend Overrides Function ToText() As String
        ' The three-space indent nests the item under its group in the text output.
        Return "   " & GetRiskTitle()
    End Function

    Friend Overrides Function Copy() As RiskRenderableBase
        ' The new item gets a fresh key in its constructor before CopyFrom copies the state
        ' across.
        Dim b As New RiskItem
        b.CopyFrom(Me)
        Return b
    End Function

    Friend Overrides Sub MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a rank drag marks the document as changed on release. The action mode is not reset
        ' here.
        If RiskApplication.ActionMode = QuaneDex.Addins.RiskApplication.EnumActionMode.ChangingRank Then RiskApplication.Dirty()
    End Sub
End Class
