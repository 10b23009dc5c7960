' Derives colors from others: a gray from the channel average, a blend part way between two
' colors, and a uniformly lightened or darkened color. Each method does its arithmetic on the
' channels as Integers and rebuilds the result through RGB and ColorTranslator.FromOle, so the
' input's alpha is not carried over.
Imports System
Imports System.Drawing

Public Class RALMETECColorOperations
    Public Function ConvertToGray(ByVal oColor As System.Drawing.Color) As System.Drawing.Color

        Dim iGray As Integer
        ' CInt widens the sum so the three bytes add as Integers. The Double quotient is rounded
        ' on assignment, e.g. 10, 20 and 31 give 61/3 and a gray of 20.
        iGray = (CInt(oColor.R) + oColor.G + oColor.B) / 3

        Return System.Drawing.ColorTranslator.FromOle(RGB(iGray, iGray, iGray))
    End Function

    Public Function BlendColor(ByVal oColor1 As System.Drawing.Color, ByVal oColor2 As System.Drawing.Color, ByVal Percentage As Integer) As System.Drawing.Color
        Dim r1, g1, b1, r2, g2, b2, Incr As Integer
        Dim r, g, b As Integer

        r1 = oColor1.R
        g1 = oColor1.G
        b1 = oColor1.B

        r2 = oColor2.R
        g2 = oColor2.G
        b2 = oColor2.B

        If Percentage > 100 Then Percentage = 99
        If Percentage < 0 Then Percentage = 1

        ' Percentage is the share of the gap moved from oColor1 toward oColor2. For example, red
        ' 100 to 200 at 25 gives 125, and 200 to 100 gives 175; Incr never exceeds the gap, so
        ' each channel stays between the two inputs.
        Incr = Math.Abs(r2 - r1) * (Percentage / 100)
        If r1 < r2 Then
            r = r1 + Incr
        Else
            r = r1 - Incr
        End If

        Incr = Math.Abs(g2 - g1) * (Percentage / 100)
        If g1 < g2 Then
            g = g1 + Incr
        Else
            g = g1 - Incr
        End If

        Incr = Math.Abs(b2 - b1) * (Percentage / 100)
        If b1 < b2 Then
            b = b1 + Incr
        Else
            b = b1 - Incr
        End If

        Return System.Drawing.ColorTranslator.FromOle(RGB(r, g, b))

    End Function

    Public Function AdjustBrightness(ByVal oColor As System.Drawing.Color, ByVal AdjustmentIncrement As Integer) As System.Drawing.Color
        Dim r1, g1, b1 As Integer

        r1 = oColor.R
        g1 = oColor.G
        b1 = oColor.B

        ' Each channel moves by the same amount and is then clamped to 0 through 255, e.g. (250,
        ' 10, 128) with -20 gives (230, 0, 108).
        r1 = r1 + AdjustmentIncrement
        b1 = b1 + AdjustmentIncrement
        g1 = g1 + AdjustmentIncrement

        If (r1 > 255) Then

            r1 = 255

        End If

        If (b1 > 255) Then

            b1 = 255
        End If
        If (g1 > 255) Then

            g1 = 255

        End If

        ' Now verify if the adjustment of the brightness won't result in a value less than 0

        If (r1 < 0) Then

            r1 = 0

        End If

        If (b1 < 0) Then

            b1 = 0

        End If

        If (g1 < 0) Then

            g1 = 0

        End If

        Return System.Drawing.ColorTranslator.FromOle(RGB(r1, g1, b1))
    End Function

End Class
