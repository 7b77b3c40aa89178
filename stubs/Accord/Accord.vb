' Replaces the Accord.Statistics members that Math_stat calls (Accord is not served here): random
' draws from the normal and uniform laws and the standard deviation, handed on to MathNet.Numerics.
Namespace Accord.Statistics

    Public Class Measures
        ''' <summary>Standard deviation of values: n − 1 divisor when unbiased, n otherwise.</summary>
        Public Shared Function StandardDeviation(values() As Double, Optional unbiased As Boolean = True) As Double
            If unbiased Then Return MathNet.Numerics.Statistics.Statistics.StandardDeviation(values)
            Return MathNet.Numerics.Statistics.Statistics.PopulationStandardDeviation(values)
        End Function
    End Class

End Namespace

Namespace Accord.Statistics.Distributions.Univariate

    Public Class NormalDistribution
        Private ReadOnly loi As MathNet.Numerics.Distributions.Normal
        Public Sub New(mean As Double, stdDev As Double)
            loi = New MathNet.Numerics.Distributions.Normal(mean, stdDev)
        End Sub
        Public Function Generate() As Double
            Return loi.Sample()
        End Function
    End Class

    Public Class UniformContinuousDistribution
        Private ReadOnly loi As MathNet.Numerics.Distributions.ContinuousUniform
        Public Sub New(a As Double, b As Double)
            loi = New MathNet.Numerics.Distributions.ContinuousUniform(a, b)
        End Sub
        Public Function Generate() As Double
            Return loi.Sample()
        End Function
    End Class

End Namespace
