Imports Meta.Numerics.Statistics

Namespace Global.Math_Stat_C

    ''' <summary>
    ''' Sample standard deviation and Anderson–Darling normality test used by Math_stat.
    ''' </summary>
    Public Class Function_stat

        ''' <summary>
        ''' écart type de l'échantillon (diviseur n − 1)
        ''' </summary>
        Public Shared Function STD(ByVal samp As Sample) As Double
            Dim moy As Double = samp.Average()
            Dim S As Double
            For Each element In samp
                S = S + (element - moy) ^ 2
            Next
            Return (S / (samp.Count - 1)) ^ 0.5
        End Function

        ''' <summary>
        ''' test d'Anderson–Darling contre la loi normale de moyenne et d'écart type ceux de
        ''' l'échantillon; p reçoit le p-value; renvoie true si l'échantillon passe pour normal à 5 %
        ''' </summary>
        Public Shared Function Anderson(ByVal samp As Sample, ByRef p As Double) As Boolean
            Dim n As Integer = samp.Count
            Dim moy As Double = samp.Average()
            Dim sigma As Double = STD(samp)
            Dim Tabordre() As Double = samp.ToArray()
            Array.Sort(Tabordre)
            Dim loi As New Meta.Numerics.Statistics.Distributions.NormalDistribution()
            Dim A2 As Double
            ' 1 − F(x) is taken as Φ(−z), which keeps its precision far in the right tail.
            For i As Integer = 1 To n
                A2 = A2 + (2 * i - 1) * (Math.Log(loi.LeftProbability((Tabordre(i - 1) - moy) / sigma)) +
                                         Math.Log(loi.LeftProbability((moy - Tabordre(n - i)) / sigma)))
            Next
            A2 = -n - A2 / n
            ' Small-sample correction and p-value of D'Agostino and Stephens for a normal law
            ' whose mean and deviation are estimated from the sample.
            A2 = A2 * (1 + 0.75 / n + 2.25 / n ^ 2)
            Select Case A2
                Case Is < 0.2
                    p = 1 - Math.Exp(-13.436 + 101.14 * A2 - 223.73 * A2 ^ 2)
                Case Is < 0.34
                    p = 1 - Math.Exp(-8.318 + 42.796 * A2 - 59.938 * A2 ^ 2)
                Case Is < 0.6
                    p = Math.Exp(0.9177 - 4.279 * A2 - 1.38 * A2 ^ 2)
                Case Else
                    p = Math.Exp(1.2937 - 5.709 * A2 + 0.0186 * A2 ^ 2)
            End Select
            Return p >= 0.05
        End Function

    End Class

End Namespace
