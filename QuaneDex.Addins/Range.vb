' Clamps ranks and factors into inclusive bounds, by default 0 to 100 for ranks and 0 to 10 for
' factors.
Imports QuaneDex

Friend Class Range
#Region "ctor"

    Friend RankLow As Int32 = 0
    Friend RankHigh As Int32 = 100

    Friend FactorHigh As Int32 = 10
    Friend FactorLow As Int32 = 0
#End Region

    Friend Function ValidateRank(ByVal i As Int32) As Int32
        If i < RankLow Then
            i = RankLow
        End If
        If i > RankHigh Then
            i = RankHigh
        End If
        Return i
    End Function
    ''' <summary>
    ''' With the defaults, 12 becomes 10 and -3 becomes 0; if FactorLow exceeds FactorHigh,
    ''' FactorHigh is always returned.
    ''' </summary>
    Friend Function ValidateFactor(ByVal i As Int32) As Int32
        If i < FactorLow Then
            i = FactorLow
        End If
        If i > FactorHigh Then
            i = FactorHigh
        End If
        Return i
    End Function


End Class
