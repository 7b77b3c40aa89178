' Replaces the Meta.Numerics.Statistics.Distributions laws that Math_stat calls (Meta.Numerics is
' not served here): normal, Student, Fisher, chi-squared and binomial, handed on to MathNet.Numerics.
Imports MathNet.Numerics.Distributions

Namespace Meta.Numerics.Statistics.Distributions

    ''' <summary>A continuous law of MathNet.Numerics with the calls the suite makes.</summary>
    Public MustInherit Class MathNetDistribution
        Private ReadOnly loi As IContinuousDistribution
        Private ReadOnly inverse As Func(Of Double, Double)

        Protected Sub New(loi As IContinuousDistribution, Optional inverse As Func(Of Double, Double) = Nothing)
            Me.loi = loi
            Me.inverse = inverse
        End Sub

        Public Overridable Function LeftProbability(x As Double) As Double
            Return loi.CumulativeDistribution(x)
        End Function

        ''' <summary>
        ''' 1 − left probability loses precision as the left probability nears 1, whereas
        ''' Meta.Numerics computes the right tail directly.
        ''' </summary>
        Public Function RightProbability(x As Double) As Double
            Return 1 - LeftProbability(x)
        End Function

        Public Overridable Function ProbabilityDensity(x As Double) As Double
            Return loi.Density(x)
        End Function

        ''' <summary>
        ''' Laws built without an inverse, such as the Weibull, Wald, exponential and gamma ones,
        ''' throw here, whereas Meta.Numerics inverts any continuous law.
        ''' </summary>
        Public Function InverseLeftProbability(p As Double) As Double
            Return inverse(p)
        End Function
    End Class

    Public Class NormalDistribution
        Inherits MathNetDistribution
        Public Sub New()
            Me.New(0, 1)
        End Sub
        Public Sub New(mu As Double, sigma As Double)
            MyBase.New(New Normal(mu, sigma), Function(p) Normal.InvCDF(mu, sigma, p))
        End Sub
    End Class

    Public Class StudentDistribution
        Inherits MathNetDistribution
        Public Sub New(nu As Integer)
            MyBase.New(New StudentT(0, 1, nu), Function(p) StudentT.InvCDF(0, 1, nu, p))
        End Sub
    End Class

    Public Class FisherDistribution
        Inherits MathNetDistribution
        Public Sub New(nu1 As Double, nu2 As Double)
            MyBase.New(New FisherSnedecor(nu1, nu2), Function(p) FisherSnedecor.InvCDF(nu1, nu2, p))
        End Sub
    End Class

    Public Class ChiSquaredDistribution
        Inherits MathNetDistribution
        Public Sub New(nu As Integer)
            MyBase.New(New ChiSquared(nu), Function(p) ChiSquared.InvCDF(nu, p))
        End Sub
    End Class

    Public Class BinomialDistribution
        Private ReadOnly loi As Binomial
        Public Sub New(p As Double, n As Integer)
            loi = New Binomial(p, n)
        End Sub
        ''' <summary>P(X ≤ k).</summary>
        Public Function LeftInclusiveProbability(k As Integer) As Double
            Return loi.CumulativeDistribution(k)
        End Function
    End Class

End Namespace
