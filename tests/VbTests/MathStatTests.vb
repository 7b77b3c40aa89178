Imports Xunit
Imports math_stat.Math_stat
Imports Meta.Numerics.Statistics

' math_stat (002_mathstat), on the values its comments document.
Public Class MathStatTests

    ''' <summary>
    ''' Builds a sample from the normal quantiles at (i − 0.5)/n. For n = 50 these run from the 0.01
    ''' to the 0.99 quantile.
    ''' </summary>
    Private Shared Function normaux(n As Integer) As Sample
        ' Normal quantiles at (i − 0.5)/n: a sample that is as normal as n points can be.
        Dim s As New Sample
        For i = 1 To n
            s.Add(loinormale_inverse((i - 0.5) / n))
        Next
        Return s
    End Function

    <Fact>
    Public Sub arrondis_formats_et_axes()
        ' arrondiSup rounds toward +∞: 2.341 → 2.35 and -2.341 → -2.34. arrondiInf rounds toward
        ' −∞.
        Assert.Equal(2.35, arrondiSup(2.341, 2), 9)
        Assert.Equal(-2.34, arrondiSup(-2.341, 2), 9)
        Assert.Equal(-2.35, arrondiInf(-2.341, 2), 9)
        ' Halves go toward +∞ in both signs: 2.5 → 3 and -2.5 → -2.
        Assert.Equal(3, arrondi(2.5))
        Assert.Equal(-2, arrondi(-2.5))
        Assert.Equal("0.00000", format_adapté(1, 0.01))
        Assert.Equal("0.000", format_adapté(1, 0))
        ' formatST(n) gives n decimals; 0 gives the integer format "0".
        Assert.Equal("0.00", formatST(2))
        Assert.Equal("0", formatST(0))
        Assert.Equal(2, recherche_decimal(1.25))
        Assert.Equal(0, recherche_decimal(3))
        Dim minimum, maximum, pas As Double
        ' For data 0..10 with this last argument, the step is 1 and the axis gets a margin on each
        ' side, running from -1 to 12.
        Assert.Equal(1, format_graphique(0, 10, minimum, maximum, pas, 10))
        Assert.Equal(1, pas)
        Assert.Equal(-1, minimum)
        Assert.Equal(12, maximum)
        ' An inverted range still gives a positive step.
        format_graphique(5, 5, minimum, maximum, pas, 10)
        Assert.True(pas > 0 And minimum < 5 And maximum > 5)
    End Sub

    <Fact>
    Public Sub lecture_des_nombres()
        ' Comma or dot decimal separators are both read.
        Assert.Equal(1.5, PointVirgule("1,5"))
        Assert.Equal(-1.5, PointVirgule("-1.5"))
        ' Unreadable text and Nothing both come back as Double.MaxValue. CObj selects the Object
        ' overload.
        Assert.Equal(Double.MaxValue, PointVirgule("NaN"))
        Assert.Equal(Double.MaxValue, PointVirgule(CObj(Nothing)))
        Assert.True(vérifie_si_num("2,25"))
        ' A lone sign is not a number.
        Assert.False(vérifie_si_num("-"))
        Assert.False(vérifie_si_num("abc"))
        Assert.Equal(1.5, stringToDouble("1,5"))
    End Sub

    <Fact>
    Public Sub lois_de_probabilite()
        Assert.Equal(0.975, LoiNormalecum(1.96), 4)
        Assert.Equal(1.96, loinormale_inverse(0.975), 3)
        ' Student gives the upper tail (2.228 → 0.025), while loiStudent_inverse takes a
        ' lower-tail probability (0.025 → -2.228).
        Assert.Equal(0.025, Student(2.228, 10), 4)
        Assert.Equal(-2.228, loiStudent_inverse(0.025, 10), 3)
        ' This is the t density with 5 degrees of freedom at 0.
        Assert.Equal(0.3796, loistudent(0, 5), 4)
        Assert.Equal(3.708, LoiF_inverse(0.95, 3, 10), 3)
        Assert.Equal(0.95, LoiF(3.708, 3, 10), 4)
        Assert.Equal(11.07, khi2Inv(0.95, 5), 2)
        Assert.Equal(0.95, khi2(11.0705, 5), 4)
        ' The χ² density with 4 degrees of freedom is x·e^(−x/2)/4, which at x = 2 gives 2e⁻¹/4.
        Assert.Equal(2 * Math.Exp(-1) / 4, densitékhi2(2, 4), 9)
        ' Cumulative: P(X ≤ 5) for n = 10 and p = 0.5 is (1+10+45+120+210+252)/1024 = 638/1024.
        Assert.Equal(638 / 1024, loibinomiale(0.5, 10, 5), 9)
        ' Population 10 with 4 successes, 3 draws, exactly 1 success: 4·15/120 = 0.5. The
        ' cumulative adds P(0) = 20/120, giving 80/120 = 2/3.
        Assert.Equal(0.5, loihypergeometrique(10, 4, 3, 1), 9)
        Assert.Equal(2 / 3, loihypergeometriqueCum(10, 4, 3, 1), 9)
        ' Drawing 11 from a population of 10 yields 0.
        Assert.Equal(0, loihypergeometriqueCum(10, 4, 11, 1))
        Assert.Equal(0.5, studentdecentrée(0, 10, 0), 9)
        Assert.Equal(0.5, LoiUnifCum(0), 9)
        Assert.Equal(0, LoiUnif(2))
        ' 0.95 is read as a two-sided level, so the result is the 0.975 quantile, 1.96.
        Assert.Equal(1.96, inverseprob_loiDF(0.95, 0, 1), 2)
        Dim sig As Double = 2
        ' 4000 draws with sig = 2; the sample standard deviation must be within 10 % of 2.
        Dim tirages = Enumerable.Range(0, 4000).Select(Function(i) gauss(sig)).ToArray()
        Assert.InRange(Accord.Statistics.Measures.StandardDeviation(tirages, True), 1.8, 2.2)
        Dim u = Enumerable.Range(0, 200).Select(Function(i) uniforme_intervalle(2, 3)).ToArray()
        ' The spread check rejects near-constant output.
        Assert.True(u.Min >= 2 And u.Max <= 3 And u.Max - u.Min > 0.5)
    End Sub

    <Fact>
    Public Sub statistique_descriptive()
        Dim moy, sigma, maxi, mini As Double
        stat_des({1.0, 2, 3, 4}, moy, sigma, maxi, mini)
        Assert.Equal(2.5, moy)
        ' The divisor is n − 1: the variance of 1..4 is 5/3.
        Assert.Equal(Math.Sqrt(5 / 3.0), sigma, 9)
        Assert.Equal(4, maxi)
        Assert.Equal(1, mini)
        ' A single value gives sigma 0, not a division by zero.
        stat_des({7.0}, moy, sigma, maxi, mini)
        Assert.Equal(0, sigma)
        Assert.Equal(7, moy)
        ' With an even count the two middle values are averaged; the input need not be sorted.
        Assert.Equal(2.5, mediane({3.0, 1, 2, 4}))
        Assert.Equal(3, mediane({5.0, 1, 3}))
        Dim cov(1, 1) As Double
        Matrice_covariance({{1.0, 2}, {3, 4}}, cov)
        Matrice_covariance({{1.0, 2}, {3, 4}}, cov)
        Assert.Equal(8, cov(1, 1))
    End Sub

    <Fact>
    Public Sub combinatoire()
        Assert.Equal(120, factoriel(5))
        Assert.Equal(479001600, Fact(12))
        ' 12! = 479001600 fits in an Integer, but 13! does not and raises OverflowException.
        Assert.Throws(Of OverflowException)(Function() Fact(13))
        Assert.Equal(60, PPCM({4, 6, 10}))
        Assert.Equal(6, PGCD(12, 18))
        Assert.Equal(10, nb_combinaison(5, 2))
        Assert.Equal(1, nb_combinaison(4, 4))
        Dim tableau(,) As Integer
        ' The pairs fill rows 1..6 and columns 1..2 in lexicographic order.
        tableau_combinaison(4, 2, tableau)
        Assert.Equal(6, UBound(tableau, 1))
        Dim paires = Enumerable.Range(1, 6).Select(Function(k) $"{tableau(k, 1)}{tableau(k, 2)}")
        Assert.Equal({"12", "13", "14", "23", "24", "34"}, paires)
    End Sub

    <Fact>
    Public Sub valeurs_aberrantes()
        Dim donnees = {10, 10.1, 9.9, 10.2, 9.8, 10, 10.1, 9.9, 10, 30}
        Dim propre() As Double
        Dim minG, maxG As Double
        Dim nbMax, nbMin As Integer
        ' Only 30 is removed, as the single high outlier. The limits surround the remaining data
        ' but exclude 30.
        Assert.True(grubb(donnees, propre, minG, maxG, nbMax, nbMin))
        Assert.Equal(9, propre.Length)
        Assert.DoesNotContain(30.0, propre)
        Assert.Equal(1, nbMax)
        Assert.Equal(0, nbMin)
        Assert.True(maxG < 30 And minG < 9.8 And maxG > 10.2)
        Assert.True(grubb(New Sample(donnees), minG, maxG, nbMax, nbMin))
        Assert.True(has_outlier(New Sample(donnees)))
        Assert.False(has_outlier(New Sample(propre)))
        ' Fewer than 4 points: no test, open limits.
        Assert.False(grubb({1.0, 2, 50}, minG, maxG))
        Assert.Equal(Double.MaxValue, maxG)
        ' Zero spread: the ±10 % band of pas_aberrant.
        Assert.False(grubb({5.0, 5, 5, 5, 5}, minG, maxG))
        Assert.Equal(4.5, minG, 9)
        Assert.Equal(5.5, maxG, 9)
        Dim theo, obs As Double
        ' Gap 10 − 4 = 6 over range 10 − 1 = 9 gives obs = 6/9, below theo, so there is no
        ' outlier. With 100 the ratio is 96/99.
        Assert.False(Dixon({1.0, 2, 3, 4, 10}, theo, obs))
        Assert.Equal(0.717, theo)
        Assert.Equal(6 / 9, obs, 9)
        Assert.True(Dixon(New Sample({1.0, 2, 3, 4, 100}), theo, obs))
        ' Two points: no test, and obs stays 0.
        Assert.False(Dixon({1.0, 2}, theo, obs))
        Assert.Equal(0, obs)
    End Sub

    <Fact>
    Public Sub normalite_et_tables()
        Dim p As Double
        Assert.True(anderson(normaux(50), p))
        Assert.True(p > 0.5)
        Dim asym As New Sample
        For i = 1 To 50
            ' exp(3Z) is strongly skewed, so normality is rejected with a tiny p.
            asym.Add(Math.Exp(3 * loinormale_inverse((i - 0.5) / 50)))
        Next
        Assert.False(anderson(asym, p))
        Assert.True(p < 0.001)
        ' |X| for X normal (a form defect): the fitted law keeps the mean square and fits well.
        Dim moyF, sigF As Double
        Dim s As New Sample
        For i = 1 To 40
            ' Quantiles from 0.50625 to 0.99375 form the positive half of a normal sample, which
            ' is |X|.
            s.Add(loinormale_inverse(0.5 + (i - 0.5) / 80))
        Next
        p_valueform(s, moyF, sigF, p)
        Assert.Equal(s.Average(Function(x) x * x), moyF ^ 2 + sigF ^ 2, 9)
        Assert.InRange(p, 0.05, 1)
        ' Only the first lookup is checked to 3 decimals; the others must match exactly. A first
        ' argument of 0 yields 0.
        Assert.Equal(3.42, q_student_range(50, 3), 3)
        Assert.Equal(4.602, q_student_range(5, 3))
        Assert.Equal(16.37, q_student_range(2, 18))
        Assert.Equal(5.901, q_student_range(11, 14))
        Assert.Equal(5.01, q_student_range(24, 11))
        Assert.Equal(0, q_student_range(0, 3))
        Assert.Equal(0.5, Skewness_alpha(50, 0.1))
        Assert.True(Skewness_alpha(50, 0.05) < Skewness_alpha(50, 0.01))
        ' Other levels above 0.5 take the 0.95 curve, those below take the 0.05 curve.
        Assert.Equal(Kurtosis_alpha(100, 0.95), Kurtosis_alpha(100, 0.9), 9)
        Assert.Equal(Kurtosis_alpha(100, 0.05), Kurtosis_alpha(100, 0.1), 9)
        Assert.Equal(0, Kurtosis_alpha(100, 0.5))
    End Sub

    <Fact>
    Public Sub hyperboliques_et_couleurs()
        Dim m As New math_stat.Math_stat
        Assert.Equal(0.5, m.ASinH(Math.Sinh(0.5)), 9)
        Assert.Equal(1.2, m.ACosH(Math.Cosh(1.2)), 9)
        Assert.Equal(0.5, m.ATanH(Math.Tanh(0.5)), 9)
        Assert.Equal(0.5, m.ACotH(1 / Math.Tanh(0.5)), 9)
        Assert.Equal(0.7, m.ASecH(1 / Math.Cosh(0.7)), 9)
        Assert.Equal(-0.3, m.ACscH(1 / Math.Sinh(-0.3)), 9)
        Dim R, G, B As Short
        ' The colour from this last call is the reference for the two calls below, which must
        ' leave it unchanged.
        couleurgraduée(0, 100, 10, 1, R, G, B)
        Assert.Equal({0S, 165S, 255S}, {R, G, B})
        couleurgraduée(0, 100, 100, 1, R, G, B)
        Assert.Equal({255S, 105S, 0S}, {R, G, B})
        couleurgraduée(0, 100, 60, 0.5, R, G, B)
        Assert.Equal({178S, 255S, 128S}, {R, G, B})
        ' Above maxi or with an empty range the colour is left as it was.
        couleurgraduée(0, 100, 150, 1, R, G, B)
        couleurgraduée(5, 5, 5, 1, R, G, B)
        Assert.Equal({178S, 255S, 128S}, {R, G, B})
    End Sub

    <Fact>
    Public Sub lognormale3_et_Rayleigh()
        Dim ray As New Rayleight(New Sample({1.0, 2, 3}))
        ' σ = √(Σx²/(2n)) = √(14/6) for {1, 2, 3}.
        Assert.Equal(Math.Sqrt(14 / 6.0), ray.sigma, 9)
        ' The cumulative law is 1 − exp(−x²/(2σ²)), evaluated at x = 2.
        Assert.Equal(1 - Math.Exp(-4 / (2 * 14 / 6.0)), ray.LeftProbability(2), 9)
        Assert.Equal(1, ray.LeftProbability(2) + ray.rightProbability(2), 9)
        Assert.Equal(2, ray.InverseLeftProbability(ray.LeftProbability(2)), 2)
        ' Anderson–Darling on {1, 2, 3}, then p from the fitted quadratic in the adjusted statistic.
        Dim A2 = -3 - (Math.Log(ray.LeftProbability(1) * ray.rightProbability(3)) + 3 * Math.Log(ray.LeftProbability(2) * ray.rightProbability(2)) +
                       5 * Math.Log(ray.LeftProbability(3) * ray.rightProbability(1))) / 3
        A2 *= 1.2
        Assert.Equal(10 ^ (-0.109083947 * A2 ^ 2 - 0.816058839 * A2 + 2.003643102) / 100, ray.p_value, 12)
        Dim logn As New Sample
        For i = 1 To 60
            ' The sample is lognormal shifted by 5, so the fitted threshold c1 must fall below the
            ' minimum.
            logn.Add(5 + Math.Exp(0.5 * loinormale_inverse((i - 0.5) / 60)))
        Next
        Dim fit As New lognormal3(logn)
        Assert.True(fit.transformation_OK)
        Assert.Equal(60, fit.data_sortie.Count)
        Assert.True(fit.c1 < logn.Minimum)
        ' transforme and transformeinverse undo each other.
        Assert.Equal(6.5, fit.transformeinverse(fit.transforme(6.5)), 9)
        Assert.True(fit.fitlog3() > 0.05)
        Assert.Equal(1, fit.leftProbability(6) + fit.rightProbability(6), 9)
        ' The density is the derivative of the cumulative law.
        Assert.Equal((fit.leftProbability(6.001) - fit.leftProbability(5.999)) / 0.002, fit.ProbabilityDensity(6), 5)
        ' Constant data: NaN coefficients, the fit fails and fitlog3 gives 0.
        Dim plat As New lognormal3(New Sample({4.0, 4, 4, 4}))
        Assert.False(plat.transformation_OK)
        Assert.Equal(0, plat.fitlog3())
    End Sub

End Class
