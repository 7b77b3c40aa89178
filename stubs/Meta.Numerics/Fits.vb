' Replaces the Meta.Numerics fits and distributions the Histogramme control (003_histoinertiel) calls
' (Meta.Numerics is not served here): only those members. Fits are maximum likelihood, handed on to
' MathNet.Numerics where it has them; the goodness of fit is a Kolmogorov-Smirnov test's probability
' (asymptotic Kolmogorov law with Stephens' correction for n).
Imports MathNet.Numerics
Imports MathNet.Numerics.Distributions
Imports Meta.Numerics.Statistics.Distributions

Namespace Meta.Numerics.Statistics

    Public Module Univariate
        ''' <summary>Maximum-likelihood Weibull fit of positive values.</summary>
        Public Function FitToWeibull(values As IEnumerable(Of Double)) As WeibullFitResult
            Dim w = Weibull.Estimate(values)
            Return New WeibullFitResult(w.Scale, w.Shape, KolmogorovProbability(values, AddressOf w.CumulativeDistribution))
        End Function

        ''' <summary>Probability of a Kolmogorov-Smirnov distance at least as large as the sample's to the law of CDF cdf.</summary>
        Friend Function KolmogorovProbability(values As IEnumerable(Of Double), cdf As Func(Of Double, Double)) As Double
            Dim x = values.OrderBy(Function(v) v).ToArray()
            Dim n = x.Length, d As Double = 0
            For i = 0 To n - 1
                Dim f = cdf(x(i))
                d = Math.Max(d, Math.Max((i + 1) / n - f, f - i / n))
            Next
            Dim lambda = (Math.Sqrt(n) + 0.12 + 0.11 / Math.Sqrt(n)) * d
            Dim somme As Double = 0, signe As Double = 2
            For k = 1 To 100
                Dim terme = signe * Math.Exp(-2 * k * k * lambda * lambda)
                somme += terme
                If Math.Abs(terme) <= 0.000000001 * somme Then Return Math.Min(1, Math.Max(0, somme))
                signe = -signe
            Next
            Return 1 ' no convergence: lambda near 0
        End Function
    End Module

    ''' <summary>Result of FitToSample: the fitted parameters, in the distribution constructor's order.</summary>
    Public Class FitResult
        Public ReadOnly Property Parameters As ParameterCollection
        Public Sub New(ParamArray values() As Double)
            Parameters = New ParameterCollection(values)
        End Sub
    End Class

    Public Class ParameterCollection
        Public ReadOnly Property ValuesVector As Double()
        Public Sub New(values() As Double)
            ValuesVector = values
        End Sub
    End Class

    ''' <summary>A test's outcome; the suite reads its Probability.</summary>
    Public Class TestResult
        Public ReadOnly Property Probability As Double
        Public Sub New(probability As Double)
            Me.Probability = probability
        End Sub
    End Class

End Namespace

Namespace Meta.Numerics.Statistics.Distributions

    Public Class WeibullFitResult
        Public ReadOnly Property Scale As UncertainValue
        Public ReadOnly Property Shape As UncertainValue
        Public ReadOnly Property GoodnessOfFit As TestResult
        Public Sub New(scale As Double, shape As Double, probability As Double)
            Me.Scale = New UncertainValue(scale)
            Me.Shape = New UncertainValue(shape)
            GoodnessOfFit = New TestResult(probability)
        End Sub
    End Class

    Public Class WeibullDistribution
        Inherits MathNetDistribution
        Public Sub New(scale As Double, shape As Double)
            MyBase.New(New Weibull(shape, scale))
        End Sub
    End Class

    ''' <summary>Wald (inverse Gaussian) law of mean mu and shape lambda; zero density at x &lt;= 0.</summary>
    Public Class WaldDistribution
        Inherits MathNetDistribution
        Public Sub New(mean As Double, shape As Double)
            MyBase.New(New InverseGaussian(mean, shape))
        End Sub
        Public Shared Function FitToSample(sample As Sample) As FitResult
            Dim ig = InverseGaussian.Estimate(sample)
            Return New FitResult(ig.Mu, ig.Lambda)
        End Function
        Public Overrides Function LeftProbability(x As Double) As Double
            Return If(x <= 0, 0, MyBase.LeftProbability(x))
        End Function
        Public Overrides Function ProbabilityDensity(x As Double) As Double
            Return If(x <= 0, 0, MyBase.ProbabilityDensity(x))
        End Function
    End Class

    Public Class ExponentialDistribution
        Inherits MathNetDistribution
        Public Sub New(mean As Double)
            MyBase.New(New Exponential(1 / mean))
        End Sub
        ''' <summary>The maximum-likelihood mean is the sample mean.</summary>
        Public Shared Function FitToSample(sample As Sample) As FitResult
            Return New FitResult(sample.Average())
        End Function
    End Class

    Public Class GammaDistribution
        Inherits MathNetDistribution
        Public Sub New(shape As Double, scale As Double)
            MyBase.New(Gamma.WithShapeScale(shape, scale))
        End Sub
        ''' <summary>Maximum likelihood: the shape k solves ln k − ψ(k) = ln(mean) − mean(ln x), whose
        ''' root lies between 1/(2s) and 1/s; the scale is mean / k.</summary>
        Public Shared Function FitToSample(sample As Sample) As FitResult
            Dim m = sample.Average()
            Dim s = Math.Log(m) - sample.Average(Function(v) Math.Log(v))
            Dim k = FindRoots.OfFunction(Function(a) Math.Log(a) - SpecialFunctions.DiGamma(a) - s, 0.49 / s, 1.01 / s)
            Return New FitResult(k, m / k)
        End Function
        Public Overrides Function LeftProbability(x As Double) As Double
            Return If(x <= 0, 0, MyBase.LeftProbability(x))
        End Function
        Public Overrides Function ProbabilityDensity(x As Double) As Double
            Return If(x <= 0, 0, MyBase.ProbabilityDensity(x))
        End Function
    End Class

End Namespace
