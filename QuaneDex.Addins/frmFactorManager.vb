Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class frmFactorManager

    Private WithEvents RiskApp As RiskApplication

    Private CurrentRiskItem As New RiskItem
    Private MDown As Point
    Private MMove As Point
    Private GripIndex As Integer = -1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ' called from RiskApplication to initialized this form 
    ' Called by Rapp.doPeriodic if x exists
    ' Set by RiskItem :: Private Sub EditMe(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEditRisk.Click
    ' EditRiskFactor is fired .. via SORiskAddIn :: Private Sub TopicEditRisk(ByVal sender As Object, ByVal e As TopicEventArgs)
    ' which in turn is attached to the QuaneDex Topic Event
    Friend Sub StartUp(ByVal e As RiskApplication, ByVal x As RiskItem)

        RiskApp = e
        CurrentRiskItem = x
        ' This is set before ShowDialog because ShowDialog does not return until the form closes.
        RiskApp.RiskFactorEditorIsOpen = True
        Me.ShowDialog()

    End Sub

    Private Sub Redraw()
        WorkSpace.Invalidate()
    End Sub

    ' standard Form event
    Private Sub frmFactorManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                            Handles MyBase.Closing
        RiskApp.RiskFactorEditorIsOpen = False
        RiskApp = Nothing
        CurrentRiskItem = Nothing
    End Sub

    ' Standard WorkSpace event
    Private Sub WorkSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
                            Handles WorkSpace.Paint
        If CurrentRiskItem Is Nothing Then
            ' This is reached after closing, which clears the item.
            e.Graphics.FillRectangle(New SolidBrush(Color.Black), WorkSpace.Bounds)
        Else
            CurrentRiskItem.DrawRiskFactorGraph(e.Graphics, False)
        End If
    End Sub

    ' raises RiskApplictions OnEditRiskFactorEventHandler Event
    ' RiskItem :: Private Sub EditMe(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEditRisk.Click
    Private Sub RiskApp_OnEditRiskFactor(ByVal e As RiskItem) Handles RiskApp.OnEditRiskFactor
        CurrentRiskItem = e
        Redraw()
    End Sub

    ' standard WorkSpace event
    Private Sub WorkSpace_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorkSpace.Resize
        Redraw()
    End Sub

    ' standard WorkSpace event
    Private Sub WorkSpace_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles WorkSpace.MouseDown

        ' The offset puts the point in the same coordinates as WorkSpace.Bounds, which are used to
        ' place the grips.
        MDown = New Point(e.X, e.Y + WorkSpace.Top)

        If CurrentRiskItem Is Nothing Then Exit Sub
        ' get the GripIndex of the selected point to move
        Dim r As Rectangle = CurrentRiskItem.GetFactorGraphBounds(WorkSpace.Bounds)
        Dim P() As Point = CurrentRiskItem.GetCurvePoints(r)
        Dim X As Integer
        Dim GR As Rectangle
        ' Only the first five curve points are grips, and the first grip under the pointer wins.
        For X = 0 To 4
            GR = CurrentRiskItem.GetGrip(P(X))
            If GR.Contains(MDown) Then
                Me.Cursor = Cursors.Hand
                GripIndex = X
                Exit Sub
            End If
        Next

    End Sub

    ' standard WorkSpace event
    Private Sub WorkSpace_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles WorkSpace.MouseMove

        MMove = New Point(e.X, e.Y + WorkSpace.Top)
        Dim DeltaY As Integer
        ' GripIndex stays -1 unless MouseDown hit a grip.
        If GripIndex > -1 Then
            DeltaY = MMove.Y - MDown.Y
            ' Maps the pointer's height to a factor: the top gives FactorHigh and 75% of the
            ' workspace height gives 0. E.g. height 400, FactorHigh 10, Y 150: 10 - (150 / 300) *
            ' 10 = 5.
            CurrentRiskItem.FactorPoints(GripIndex).Y = CInt(CurrentRiskItem.Range.FactorHigh - ((MMove.Y / (0.75 * (WorkSpace.Bottom - WorkSpace.Top))) * CurrentRiskItem.Range.FactorHigh))
            ' Pointer positions above the top or past the 75% line give values outside the range,
            ' so the result must pass through ValidateFactor before it is kept.
            CurrentRiskItem.FactorPoints(GripIndex).Y = CurrentRiskItem.Range.ValidateFactor(CurrentRiskItem.FactorPoints(GripIndex).Y)
        Else
            Me.Cursor = Cursors.Default
        End If

        Redraw()

    End Sub

    ' standard WorkSpace event
    Private Sub WorkSpace_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles WorkSpace.MouseUp
        GripIndex = -1
        Me.Cursor = Cursors.Default
        ' it is the global risk events that redraw the entire accounting view
        RiskApp.Redraw()
    End Sub

End Class
