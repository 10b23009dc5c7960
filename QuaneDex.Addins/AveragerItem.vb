''' <summary>
''' Keeps running totals for a weighted average, where a rank added with factor n counts n times and
''' other items' totals can be merged.
''' </summary>
Friend Class AveragerItem
#Region "ctor"
    Friend TotalRank As Int32 = 0
    Friend TotalFactor As Int32 = 0
#End Region

#Region "Methods"
    Friend Sub Add(ByVal e As AveragerItem)
        TotalRank = TotalRank + e.TotalRank
        TotalFactor = TotalFactor + e.TotalFactor
    End Sub
    Friend Sub Add(ByVal Rank As Int32, ByVal Factor As Int32)
        If Factor < 1 Then Exit Sub
        Dim i As Int32
        ' Rank 80 with factor 3 adds 240 to TotalRank and 3 to TotalFactor.
        For i = 1 To Factor
            TotalRank += Rank
            TotalFactor += 1
        Next
    End Sub
    Friend Sub Clear()
        TotalRank = 0
        TotalFactor = 0
    End Sub
#End Region

#Region "Functions"
    Friend Function GetRiskAverage() As Single
        Try
            If TotalFactor = 0 Or TotalRank = 0 Then
                Return 0
            Else
                ' The division is floating point, so 250/3 gives about 83.33.
                Return (TotalRank / TotalFactor)
            End If
        Catch
            Return 0

        End Try
    End Function
#End Region



End Class
