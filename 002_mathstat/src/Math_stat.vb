Imports Math_Stat_C.Function_stat
Imports System.Globalization
Imports Meta.Numerics.Statistics
Imports Accord.Statistics
Imports Meta.Numerics
Imports MathNet.Numerics.Distributions

''' <summary>
''' Mostly Shared helpers. The hyperbolic functions are instance members, and two nested classes
''' hold the log-normal and Rayleigh fits.
''' </summary>
Public Class Math_stat

#Region "Nombre tout va bien"

    ''' <summary>
    ''' arrondi par excès
    ''' </summary>
    ''' <param name="vValeur"> valeur à arrondir qui doit être numerique</param>
    ''' <param name="byNbDec">nombre de décimal</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function arrondiSup(ByVal vValeur As Object, Optional ByVal byNbDec As Byte = 0) As Double
        ' Ceiling at byNbDec decimals through −Int(−x). Example: 2.341 with 2 decimals gives 2.35,
        ' and −2.341 gives −2.34 (toward +∞).
        Return -Int(-CDbl(vValeur) * 10 ^ byNbDec) / 10 ^ byNbDec
    End Function
    ''' <summary>
    ''' convertion par défaut
    ''' </summary>
    ''' <param name="vValeur"></param>
    ''' <param name="byNbDec">nombre de décimal</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function arrondiInf(ByVal vValeur As Object, Optional ByVal byNbDec As Byte = 0) As Double
        ' Floor at byNbDec decimals: 2.349 gives 2.34, and −2.341 gives −2.35.
        Return Int(CDbl(vValeur) * 10 ^ byNbDec) / 10 ^ byNbDec
    End Function

    ''' <summary>
    ''' Builds a format pattern whose decimal count grows as sigma shrinks. Example: sigma = 0.01
    ''' gives n = 2 and four appended zeros, "0.00000"; sigma = 0.05 gives "0.0000"; sigma = 0 gives
    ''' "0.000"; sigma of 100 or more leaves "0.0".
    ''' </summary>
    Public Shared Function format_adapté(ByVal valeur As Double, ByVal sigma As Double) As String
        Dim reponse As String
        Dim n As Double
        If sigma = 0 Then
            n = 0
        Else
            n = -Math.Log10(sigma)
        End If
        reponse = "0.0"
        ' The loop counter is a Double, so a fractional bound n + 2 only counts its whole steps.
        For i As Double = 1 To n + 2
            reponse += "0"
        Next

        Return reponse
    End Function

    Public Shared Function recherche_decimal(ByVal d As Double) As Integer
        ' d.ToString follows the current culture, hence trying both separators. Every character
        ' after the separator is counted, so an exponent form such as "1.5E-05" counts the "E-05"
        ' part too. A value printed without a separator gives 0.
        Dim ch As String = d.ToString
        Dim test() As String = Split(ch, ".")
        If test.Length = 1 Then
            test = Split(ch, ",")
        End If
        If test.Length = 1 Then
            Return 0
        Else
            Return test(1).ToString.Length
        End If
    End Function

    ''' <summary>
    ''' Pattern with d zero decimals: 2 gives "0.00", 0 gives "0", and a negative d gives "0.".
    ''' </summary>
    Public Shared Function formatST(ByVal d As Integer) As String
        Dim s As String = "0."
        If d = 0 Then
            Return "0"
        End If
        For i As Integer = 1 To d

            s = s + "0"
        Next
        Return s
    End Function

    ''' <summary>
    ''' Chooses rounded axis bounds and a round tick step for data in [min, max], aiming at about
    ''' nbPoint intervals. It returns the step and also writes it to pas. Example: min 0, max 10 and
    ''' nbPoint 10 give pas 1, minimum −1 and maximum 12.
    ''' </summary>
    Public Shared Function format_graphique(ByVal min As Double, ByVal max As Double, ByRef minimum As Double, ByRef maximum As Double, ByRef pas As Double, ByVal nbPoint As Integer) As Double
        Dim mini, maxi As Double
        ' A zero or inverted range is given a width of 0.001 so that the step is not zero.
        If max <= min Then
            max = min + 0.001
        End If
        Dim pasInitial As Double = (max - min) / nbPoint
        ' Widening by a tenth of the raw step keeps the data off the axis edges.
        min = min - pasInitial / 10.0
        max = max + pasInitial / 10.0
        Dim valeur As Double
        ' The step starts as the power of ten nearest the raw step.
        valeur = Math.Round(-Math.Log10(pasInitial), 0)
        pas = 10 ^ (-valeur)
        Dim j As Integer
        ' Four fixed passes double or halve the step to bring floor(range/pas) between nbPoint/2
        ' and 1.3·nbPoint. After four passes the count can still be outside that range.
        For passe = 1 To 4
            j = CInt(Math.Floor((max - min) / pas))
            If (j > nbPoint * 1.3) Then
                pas = pas * 2
            ElseIf (j < nbPoint / 2.0) Then
                pas = pas / 2
            End If


        Next
        If pas = 0 Then
            pas = 1
        End If
        Dim signe As Double = 1
        Dim signe2 As Double = 1
        If min < 0 Then
            signe = -1
        End If
        If max < 0 Then
            signe2 = -1
        End If
        ' Each bound is rounded outward at the decimal place of the initial step, then shifted by
        ' its remainder modulo pas. Mod keeps the sign of its left operand, hence the sign
        ' factors. The maximum also gets one extra step.
        minimum = Math.Floor(min * 10 ^ valeur) / 10 ^ valeur
        minimum = minimum - signe * (minimum Mod pas)
        maximum = Math.Ceiling(max * 10 ^ valeur) / 10 ^ valeur
        maximum = maximum - signe2 * (maximum Mod pas) + pas
        Return pas
    End Function

    ''' <summary>
    ''' Adds x into cov element by element, so cov must be at least as large as x in both
    ''' dimensions. Arrays share their elements even when passed ByVal, so the caller sees the sums.
    ''' </summary>
    Public Shared Sub Matrice_covariance(ByRef x(,) As Double, ByVal cov(,) As Double)
        For i = 0 To UBound(x, 1)
            For j = 0 To UBound(x, 2)
                cov(i, j) += x(i, j)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Change les virgules qui apparaissent dans certaines chaînes
    ''' telles que les nombres en points avec virgules en points.
    ''' </summary>
    ''' <param name="a"></param>
    ''' <returns></returns>
    Public Shared Function PointVirgule(ByVal a As String) As Double
        ' Double.MaxValue is the failure value of both overloads. vérifie_si_num relies on it, so
        ' an input that really parses to Double.MaxValue counts as non-numeric.
        If (a = "" Or a = "+" Or a = "-") Then
            Return Double.MaxValue
        End If
        ' Invariant parsing accepts "NaN", so it is rejected explicitly here.
        If (a = "NaN") Then
            Return Double.MaxValue
        End If
        Dim tmp As Double
        ' Commas become points before invariant parsing, so "1,5" and "1.5" both give 1.5. A
        ' number with a comma thousands separator, such as "1,234.5", fails.
        If Double.TryParse(a.Replace(",", "."), NumberStyles.Any,
        CultureInfo.InvariantCulture, tmp) Then
            Return tmp
        Else
            Return Double.MaxValue
        End If
    End Function

    ''' <summary>
    ''' Nothing gives the failure value; any other object is parsed through its ToString.
    ''' </summary>
    Public Shared Function PointVirgule(ByVal _a As Object) As Double
        If (_a Is Nothing) Then
            Return Double.MaxValue
        Else
            Return PointVirgule(_a.ToString())
        End If
    End Function

    ''' <summary>
    ''' Verifie si une chaîne est un nombre.
    ''' </summary>
    ''' <param name="valeur"></param>
    ''' <returns></returns>
    Public Shared Function vérifie_si_num(ByVal valeur As Object) As Boolean
        If PointVirgule(valeur) = Double.MaxValue Then
            Return False
        Else : Return True
        End If
    End Function
    ''' ''' <summary>
    ''' ''' Transforme une chaîne de caractère en réel, selon la réegle régionale
    ''' ''' </summary>
    ''' ''' <param name="x"></param>
    ''' ''' <returns></returns>
    ''' ''' <remarks></remarks>
    Public Shared Function stringToDouble(ByVal x As String) As Double
        Dim culture As CultureInfo = CultureInfo.CurrentCulture
        ' Formatting and parsing both use the current culture, so the decimal separator survives
        ' the round trip.
        x = PointVirgule(x).ToString
        Return Double.Parse(x, culture)
    End Function

    ''' <summary>
    ''' PI
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function pi() As Double
        Return 4 * Math.Atan(1)
    End Function


    Public Shared Function puiss(ByRef x As Double, ByRef y As Double) As Double
        Return x ^ y
    End Function
    ''' <summary>
    ''' arroondi entier le plus proche
    ''' </summary>
    ''' <param name="x"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function arrondi(ByVal x As Double) As Integer
        ' Halves round upward: 2.5 gives 3 and −2.5 gives −2. x must fit in an Integer.
        Dim ent As Double = Int(x)
        Dim ent2 As Integer = ent
        If x - ent >= 0.5 Then
            ent2 += 1
        End If
        Return ent2

    End Function

    ''' <summary>
    ''' factoriel de n
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function factoriel(ByVal n As Integer) As Double
        ' n ≤ 0 gives 1. From 171 on, the Double product overflows to Infinity.
        Dim pro As Double = 1
        For i As Integer = 1 To n
            pro *= i
        Next
        Return pro
    End Function

#End Region

#Region "Probabilité"

    Public Shared Function gauss(ByRef ecartype As Double) As Double
        ' Each call builds a new distribution object and draws one value with mean 0.
        Return New Accord.Statistics.Distributions.Univariate.NormalDistribution(0, ecartype).Generate()
    End Function
#Region "Loi normale"
    Public Shared Function loi_normale(ByVal x As Double, ByVal moy As Double, ByVal sig As Double) As Double
        Return 1 / (sig * 2.51) * Math.Exp(-1 / 2 * ((x - moy) / sig) ^ 2)
    End Function
    ''' <summary>
    ''' densité de la loi normale Std (0,1)
    ''' </summary>
    ''' <param name="x"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function loi_normale_Std(ByVal x As Double) As Double
        Return 0.39840637450199207 * Math.Exp(-1 / 2 * x ^ 2)
    End Function
    ''' <summary>
    ''' distribution de la loi normale Std (0,1) P(U&lt;u)
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="u"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LoiNormalecum(ByRef u As Double) As Double
        Return New Meta.Numerics.Statistics.Distributions.NormalDistribution().LeftProbability(u)
    End Function
    ''' <summary>
    ''' inverse de la loi normale Std (0,1) p(U&lt;u)
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="p"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function loinormale_inverse(ByRef p As Double) As Double
        Return New Meta.Numerics.Statistics.Distributions.NormalDistribution().InverseLeftProbability(p)
    End Function

#End Region

#Region "student"
    ''' <summary>
    ''' fonction repartition de la loi de student 
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="t">valeur  </param>
    ''' <param name="n">nombre de degrés de liberté</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Student(ByVal t As Double, ByVal n As Integer) As Double
        ' Returns the upper tail P(T > t), not the cumulative value.
        Return New Meta.Numerics.Statistics.Distributions.StudentDistribution(n).RightProbability(t)
    End Function

    ''' <summary>
    ''' inverse de la loi de student
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="p">valeur  </param>
    ''' <param name="ddl">nombre de degrés de liberté</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function loiStudent_inverse(ByVal p As Double, ByVal ddl As Integer) As Double

        ' Left quantile: a small p gives a negative t.
        Return New Meta.Numerics.Statistics.Distributions.StudentDistribution(ddl).InverseLeftProbability(p)
    End Function


    ''' <summary>
    ''' densité de la loiStudent
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="t"></param>
    ''' <param name="nu"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function loistudent(ByVal t As Double, ByVal nu As Integer) As Double
        Return New Meta.Numerics.Statistics.Distributions.StudentDistribution(nu).ProbabilityDensity(t)
    End Function

#End Region
    ''' <summary>
    ''' inverse de la loi Fisher Snedor 
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="f">valeur</param>
    ''' <param name="n1">degres de libertés du numerateurr</param>
    ''' <param name="n2">degres de libertés du dénumerateur</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LoiF(ByRef f As Double, ByRef n1 As Short, ByRef n2 As Short) As Double
        ' Returns P(F < f).
        Return New Meta.Numerics.Statistics.Distributions.FisherDistribution(n1, n2).LeftProbability(f)
    End Function
    ''' <summary>
    ''' inverse de la loi Fisher Snedor 
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="p">valeur</param>
    ''' <param name="n1">degres de libertés du numerateurr</param>
    ''' <param name="n2">degres de libertés du dénumerateur</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LoiF_inverse(ByRef p As Double, ByRef n1 As Short, ByRef n2 As Short) As Double
        Return New Meta.Numerics.Statistics.Distributions.FisherDistribution(n1, n2).InverseLeftProbability(p)
    End Function
    ''' <summary>
    ''' distribution de khi² à ddl degres de liberté
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="khi"></param>
    ''' <param name="ddl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function khi2(ByVal khi As Double, ByVal ddl As Integer) As Double
        Return New Meta.Numerics.Statistics.Distributions.ChiSquaredDistribution(ddl).LeftProbability(khi)
    End Function
    ''' <summary>
    ''' inverse de la distrib de khi²
    ''' algo meta.numerics
    ''' </summary>
    ''' <param name="p"></param>
    ''' <param name="ddl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function khi2Inv(ByVal p As Double, ByVal ddl As Integer) As Double
        If ddl = 0 Then 'pour eviter une EXCEPTION quand le degre de liborté est nul
            ddl = 2
        End If
        Return New Meta.Numerics.Statistics.Distributions.ChiSquaredDistribution(ddl).InverseLeftProbability(p)
    End Function


    Public Shared Function densitékhi2(ByVal khi As Double, ByVal ddl As Integer) As Double
        Return New Meta.Numerics.Statistics.Distributions.ChiSquaredDistribution(ddl).ProbabilityDensity(khi)
    End Function

    ''' <summary>
    ''' N = le nombre d'essais p = probabilité de succès k= le nombre de succès</summary>
    ''' <param name="p"></param>
    ''' <param name="N"></param>
    ''' <param name="k"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function loibinomiale(ByRef p As Double, ByVal N As Integer, ByVal k As Integer) As Double
        ' Inclusive: returns P(X ≤ k).
        Return New Meta.Numerics.Statistics.Distributions.BinomialDistribution(p, N).LeftInclusiveProbability(k)
    End Function
    Public Shared Function studentdecentrée(ByVal x As Double, ByVal nu As Integer, ByVal delta As Double) As Double
        Dim m As Double
        Dim sigma As Double
        Dim loinormsub As New Meta.Numerics.Statistics.Distributions.NormalDistribution
        ' Normal approximation of the noncentral Student law: P(T < x) ≈ Φ((x(1 − 1/(4ν)) − δ)/√(1
        ' + x²/(2ν))). nu must be positive.
        m = x * (1 - 1 / (4 * nu)) - delta
        sigma = (1 + x ^ 2 / (2 * nu)) ^ 0.5
        x = loinormsub.LeftProbability(m / sigma)
        Return x
    End Function

#Region "Loi uniforme"


    ''' <summary>
    ''' Uniform law with mean 0 and variance 1: support (−√3, √3) and density 1/(2√3) ≈ 0.289. The
    ''' endpoints themselves give 0.
    ''' </summary>
    Public Shared Function LoiUnif(ByRef u As Double) As Double
        Dim racine As Double
        racine = Math.Sqrt(3)
        LoiUnif = 1 / (2 * Math.Sqrt(3))
        If u <= -racine Then LoiUnif = 0
        If u >= racine Then LoiUnif = 0
        Return LoiUnif
    End Function
    Public Shared Function LoiUnifCum(ByRef u As Double) As Double
        Dim racine As Double
        racine = Math.Sqrt(3)
        ' Rises linearly from 0 at −√3 to 1 at √3; u = 0 gives 0.5.
        LoiUnifCum = (u + Math.Sqrt(3)) / (2 * Math.Sqrt(3))
        If u <= -racine Then LoiUnifCum = 0
        If u >= racine Then LoiUnifCum = 1
        Return LoiUnifCum
    End Function
    ''' <summary>
    ''' renvoi un nombre aléatoire entre min et max
    ''' </summary>
    ''' <param name="min"></param>
    ''' <param name="max"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function uniforme_intervalle(ByVal min As Double, ByVal max As Double) As Double
        Return New Accord.Statistics.Distributions.Univariate.UniformContinuousDistribution(min, max).Generate()
    End Function

#End Region

#Region "loihypergeometrique"
    ''' <summary>
    ''' N taille d'une  population
    ''' D nombre d'succès probables de cette population
    ''' nb taille de l'echantillon
    ''' x nombre de succes de l'echantillon
    ''' </summary>
    ''' <param name="N"></param>
    ''' <param name="D"></param>
    ''' <param name="nb"></param>
    ''' <param name="x"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function loihypergeometrique(ByVal N As Integer, ByVal D As Integer, ByVal nb As Integer, ByVal x As Integer) As Double
        ' Inconsistent counts are clamped to the population size before the distribution is built.
        If D > N Then
            D = N
        End If
        If x > nb Then
            x = nb
        End If
        If nb > N Then
            nb = N
        End If
        Dim res As Double
        Dim dist As New MathNet.Numerics.Distributions.Hypergeometric(N, D, nb)
        res = dist.Probability(x)

        ' When the direct probability is 0 or negative, it is recomputed as the difference of two
        ' cumulative values; for x = 0 the cumulative value is used directly.
        If res <= 0 Then
            If x > 0 Then
                res = loihypergeometriqueCum(N, D, nb, x) - loihypergeometriqueCum(N, D, nb, x - 1)
            Else : res = loihypergeometriqueCum(N, D, nb, x)
            End If
        End If


        Return res
    End Function
    Public Shared Function InvJm(ByVal n1 As Integer, ByVal x As Integer, ByVal N As Integer, ByVal D As Integer) As Double
        InvJm = ((1 - x / (D + 1)) / (1 - (n1 - 1 - x) / (N - 1 - D)))
        Return InvJm
    End Function

    Public Shared Function loihypergeometriqueCum(ByVal N As Integer, ByVal D As Integer, ByVal nb As Integer, ByVal x As Integer) As Double


        ' Inconsistent parameters return 0 instead of building the distribution.
        If D > N Then
            Return 0
        End If
        If nb > N Then
            Return 0
        End If
        If x > nb Then
            Return 0
        End If

        Dim dist As New MathNet.Numerics.Distributions.Hypergeometric(N, D, nb)
        Return dist.CumulativeDistribution(x)

    End Function

#End Region

#End Region

#Region "STATISTIQUE"
    Public Shared Sub stat_des(ByRef V() As Double, ByRef moy As Double, ByRef sigma As Double, ByRef Maxi As Double, ByRef mini As Double)
        ' An empty array leaves all outputs unchanged, and one value gives sigma 0. Otherwise
        ' sigma is the sample standard deviation with an n − 1 divisor.
        Select Case UBound(V)

            Case -1
            Case 0
                moy = V(0)
                sigma = 0
                Maxi = V(0)
                mini = V(0)
            Case Else
                moy = V.Average
                sigma = Accord.Statistics.Measures.StandardDeviation(V, True)
                Maxi = V.Max
                mini = V.Min


        End Select

    End Sub
    Public Shared Function mediane(ByVal tableau() As Double) As Double
        ' Sorts the caller's array in place.
        Array.Sort(tableau)
        Dim n, borne As Integer
        borne = UBound(tableau)
        ' An odd UBound means an even count, so the two middle values are averaged. Example: {3,
        ' 1, 2, 4} has UBound 3 and n = 1, giving (2 + 3)/2 = 2.5.
        If (borne / 2 <> Math.Round(borne / 2)) Then
            n = borne / 2 - 0.5
            mediane = (tableau(n) + tableau(n + 1)) / 2
        Else
            n = borne / 2
            mediane = tableau(n)
        End If


    End Function

    ''' <summary>
    ''' factorielle entière de N
    ''' </summary>
    ''' <param name="N"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Fact(ByVal N As Short) As Integer
        Dim i As Short
        Dim pro As Integer = 1
        ' Integer product: 12! = 479001600 is the largest that fits, and 13 or more throws
        ' OverflowException under the default integer overflow checks. N ≤ 0 gives 1.
        For i = 1 To N
            pro = pro * i
        Next
        Return pro
    End Function

    ''' <summary>
    ''' logarithme décimal, renvoie Double.MinValue pour 0
    ''' </summary>
    ''' <param name="x"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Log10(ByRef x As Double) As Double
        ' A negative x gives NaN.
        If x <> 0 Then
            Return Math.Log(x) / Math.Log(10)
        Else
            Return Double.MinValue
        End If
    End Function

    ''' <summary>
    ''' conversion degrés en radians
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function radians(ByVal value As Double) As Double
        Return Math.PI * value / 180
    End Function

    ''' <summary>
    ''' plus petit commun multiple des valeurs du tableau
    ''' </summary>
    ''' <param name="tableau"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PPCM(ByVal tableau() As Integer) As Integer
        ' lcm(a, b) = a·b/gcd(a, b), folded left over the array. Example: {4, 6, 10} gives 12,
        ' then 60. a·b is an Integer product and must fit in Int32.
        Dim a As Integer = tableau(0)
        Dim b As Integer
        Dim resultat As Integer
        For i As Integer = 1 To UBound(tableau)
            b = tableau(i)
            resultat = (a * b) / PGCD(a, b)
            If i <> UBound(tableau) Then
                a = resultat
            End If
        Next
        Return resultat
    End Function

    ''' <summary>
    ''' plus grand commun diviseur
    ''' </summary>
    ''' <param name="n1"></param>
    ''' <param name="n2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PGCD(ByVal n1 As Long, ByVal n2 As Long) As Long
        ' Euclid's algorithm; PGCD(n, 0) = n.
        If n2 = 0 Then
            Return n1
        Else
            Return PGCD(n2, n1 Mod n2)
        End If
    End Function

    ''' <summary>
    ''' construit récursivement les combinaisons de p éléments parmi les r éléments de t
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub combinaisons(ByVal n As Integer, ByVal p As Integer, ByRef Tab() As Integer, ByRef pos As Integer, ByVal k As Integer, ByVal L() As Integer, ByVal t() As Integer, ByVal r As Integer)
        ' L holds the current prefix of k chosen values, and t holds the r candidates still
        ' allowed. When k reaches p, the prefix is appended to Tab as p consecutive entries, so
        ' combination number pos occupies Tab(pos·p) to Tab(pos·p + p − 1).
        Dim i, j, m As Integer
        Dim reste(n) As Integer
        ' The branch is pruned when fewer candidates remain than values still to choose.
        If r >= p - k Then
            If k = p Then
                ' Tab grows by one combination per result, and ReDim Preserve copies the whole
                ' array each time.
                ReDim Preserve Tab((pos + 1) * k - 1)
                For i = 0 To p - 1
                    Tab(pos * k + i) = L(i)
                Next
                pos = pos + 1
                Exit Sub
            End If
            ' Only candidates after t(i) go to the next level, so values keep their order from t
            ' and no combination repeats.
            For i = 0 To r - 1
                L(k) = t(i)
                m = 0
                For j = i + 1 To r - 1
                    reste(m) = t(j)
                    m = m + 1
                Next
                combinaisons(n, p, Tab, pos, k + 1, L, reste, m)
            Next
        End If
    End Sub

    ''' <summary>
    ''' nombre de combinaisons de k parmi n
    ''' </summary>
    ''' <param name="n"></param>
    ''' <param name="k"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function nb_combinaison(ByVal n As Integer, ByVal k As Integer) As Double
        ' Any runtime error returns Double.MaxValue.
        On Error GoTo L0
        If k = n Then
            Return 1
        End If
        ' Multiplicative form n·(n−1)/2·(n−2)/3…, kept in Double. Example: C(5,2) = 5·4/2 = 10.
        nb_combinaison = n
        For i As Integer = 1 To k - 1
            nb_combinaison = nb_combinaison * (n - i) / (i + 1)
        Next
        Exit Function
L0:
        nb_combinaison = Double.MaxValue
    End Function

    ''' <summary>
    ''' remplit le tableau avec toutes les combinaisons de p éléments parmi 1..n
    ''' </summary>
    ''' <param name="n"></param>
    ''' <param name="p"></param>
    ''' <param name="tableau"></param>
    ''' <remarks></remarks>
    Public Shared Sub tableau_combinaison(ByVal n As Integer, ByVal p As Integer, ByRef tableau(,) As Integer)
        Dim tab() As Integer
        Dim L(p) As Integer
        Dim t(n) As Integer
        For i As Integer = 0 To n - 1
            t(i) = i + 1
        Next
        Dim pos As Integer = 0
        combinaisons(n, p, tab, pos, 0, L, t, n)
        ' The result is 1-based: rows 1 to C(n,p) and columns 1 to p, while row 0 and column 0
        ' stay 0. Example: n = 4 and p = 2 give the rows (1,2), (1,3), (1,4), (2,3), (2,4), (3,4).
        ReDim tableau(CInt(nb_combinaison(n, p)), p)
        For k As Integer = 1 To UBound(tableau, 1)
            For m As Integer = 1 To p
                tableau(k, m) = tab((k - 1) * p + m - 1)
            Next
        Next
    End Sub

#Region "outliers"
#Region "Grubb (normal)"
    ''' <summary>
    ''' renvoie les valeurs extremes Grubb et le nombre d'aberrantes
    ''' le nombre de points pour appliquer le critere de Grubb doit etre > 2
    ''' </summary>
    ''' <param name="tableau"></param>
    ''' <param name="Tableau_clean"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function grubb(ByVal tableau() As Double, ByRef Tableau_clean() As Double) As Boolean
        Dim minGrubb As Double
        Dim maxGrubb As Double
        Dim nb_maxGR As Integer
        Dim nb_minGR As Integer

        Return grubb(tableau, Tableau_clean, minGrubb, maxGrubb, nb_maxGR, nb_minGR)
    End Function
    ''' <summary>
    ''' renvoie les valeurs extremes Grubb et le nombre d'aberrantes
    ''' le nombre de points pour appliquer le critere de Grubb doit etre > 2
    ''' </summary>
    ''' <param name="tableau"></param>
    ''' <param name="minGrubb"></param>
    ''' <param name="maxGrubb"></param>
    ''' <param name="nb_maxGR"></param>
    ''' <param name="nb_minGR"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function grubb(ByVal tableau() As Double, ByRef minGrubb As Double, ByRef maxGrubb As Double, ByRef nb_maxGR As Integer, ByRef nb_minGR As Integer) As Boolean
        Dim Tableau_clean() As Double

        Return grubb(tableau, Tableau_clean, minGrubb, maxGrubb, nb_maxGR, nb_minGR)
    End Function
    ''' <summary>
    ''' renvoie les valeurs extremes Grubb et le nombre d'aberrantes
    ''' le nombre de points pour appliquer le critere de Grubb doit etre > 2
    ''' </summary>
    ''' <param name="tableau"></param>
    ''' <param name="minGrubb"></param>
    ''' <param name="maxGrubb"></param>
    ''' <param name="nb_maxGR"></param>
    ''' <param name="nb_minGR"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function grubb(ByVal tableau As Sample, ByRef minGrubb As Double, ByRef maxGrubb As Double, ByRef nb_maxGR As Integer, ByRef nb_minGR As Integer) As Boolean
        Dim Tableau_clean() As Double

        Return grubb(tableau.ToArray, Tableau_clean, minGrubb, maxGrubb, nb_maxGR, nb_minGR)
    End Function
    ''' <summary>
    ''' renvoie les valeurs extremes Grubb 
    ''' le nombre de points pour appliquer le critere de Grubb doit etre > 2
    ''' </summary>
    ''' <param name="tableau"></param>
    ''' <param name="minGrubb"></param>
    ''' <param name="maxGrubb"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function grubb(ByVal tableau() As Double, ByRef minGrubb As Double, ByRef maxGrubb As Double) As Boolean
        Dim Tableau_clean() As Double
        Dim nb_maxGR As Integer
        Dim nb_minGR As Integer

        Return grubb(tableau, Tableau_clean, minGrubb, maxGrubb, nb_maxGR, nb_minGR)
    End Function

    ''' <summary>
    ''' renvoie les valeurs extremes Grubb et le nombre d'aberrantes, et stocke l'échantillon purgé des aberrantes
    ''' </summary>
    ''' <param name="tableau"></param>
    ''' <param name="Tableau_clean"></param>
    ''' <param name="minGrubb"></param>
    ''' <param name="maxGrubb"></param>
    ''' <param name="nb_maxGR"></param>
    ''' <param name="nb_minGR"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function grubb(ByVal tableau() As Double, ByRef Tableau_clean() As Double, ByRef minGrubb As Double, ByRef maxGrubb As Double, ByRef nb_maxGR As Integer, ByRef nb_minGR As Integer) As Boolean
        Dim alpha As Double = 0.05
        Dim T_stud As Double
        Dim outliers As Boolean = False
        Dim n As Integer = tableau.Count
        nb_maxGR = 0
        nb_minGR = 0
        ' With fewer than 4 points there is no test, and the limits are opened to the full Double
        ' range so that nothing falls outside them.
        If n < 4 Then
            minGrubb = Double.MinValue
            maxGrubb = Double.MaxValue
            Return False
        End If
        ' Collects at most three distinct values. This only decides whether the data has more than
        ' two distinct levels, so the scan stops as soon as a third appears.
        Dim sample2 As New Sample
        sample2.Add(tableau(0))
        For Each element In tableau
            If Not sample2.Contains(element) Then
                sample2.Add(element)
            End If
            If sample2.Count = 3 Then
                Exit For
            End If
        Next
        ' With exactly two distinct values the test is skipped and False is returned;
        ' Tableau_clean and the two limits are not assigned on this path.
        If sample2.Count = 2 Then
            Return False
        End If
        Dim sample As New Sample(tableau.ToList)
        Dim sigma As Double = Accord.Statistics.Measures.StandardDeviation(tableau, True)
        Dim moy As Double = tableau.Average()
        n = tableau.Count
        outliers = False
        Dim u As Double
        ' With zero spread the band comes from pas_aberrant instead of u·sigma, and no outlier is
        ' reported.
        If (sigma = 0 Or sample2.Count = 2) Then
            pas_aberrant(moy, sample2, minGrubb, maxGrubb)
            nb_maxGR = 0
            nb_minGR = 0
            Return False
        End If
        ' Each pass removes at once every point farther than u·sigma from the current mean, then
        ' recomputes mean and sigma on what is left. The loop ends when a pass removes nothing or
        ' fewer than 3 points remain.
        While True
            n = sample.Count
            Dim arrete = True
            Dim compteur As Integer = 0
            ' The left quantile at a small probability is negative, hence Math.Abs.
            T_stud = Math.Abs(loiStudent_inverse(alpha / (2 * n), n - 2))
            ' Grubbs critical value from a Student quantile at alpha/(2n) with n − 2 degrees of
            ' freedom. Example: n = 10 gives alpha/(2n) = 0.0025, |t| ≈ 3.833 with 8 degrees, so u
            ' = 9/√10 · √(14.69/22.69) ≈ 2.29 standard deviations.
            u = (n - 1) / (n ^ 0.5) * (T_stud ^ 2 / (n - 2 + T_stud ^ 2)) ^ 0.5
            Dim outliers_infe As New Sample
            For Each element In sample
                If (Math.Abs(moy - element) > u * sigma) Then
                    outliers_infe.Add(element)
                    compteur += 1
                    outliers = True
                    arrete = False
                End If
            Next
            For Each element In outliers_infe
                If element < moy Then
                    nb_minGR += 1
                Else : nb_maxGR += 1
                End If
                sample.Remove(element)
            Next
            sigma = STD(sample)
            moy = sample.Average()
            n = sample.Count
            If n < 3 Then
                arrete = True
            End If
            If (arrete = True) Then
                Exit While
            End If
        End While


        ' The limits use the u of the last pass, computed with the count before that pass's
        ' removals, together with the mean and sigma after them.
        Tableau_clean = sample.ToArray
        maxGrubb = moy + u * sigma
        minGrubb = moy - u * sigma

        Return outliers
    End Function
    ''' <summary>
    ''' Fallback band of ±10 % around the mean, or −1 to 1 when the mean is 0, widened where needed
    ''' so that every value of tab lies inside it. For a negative mean the factors swap so that
    ''' minGrubb stays below maxGrubb.
    ''' </summary>
    Public Shared Sub pas_aberrant(ByVal moyGR As Double, ByVal tab As Sample, ByRef minGrubb As Double, ByRef maxGrubb As Double)
        If moyGR = 0 Then
            minGrubb = -1
            maxGrubb = 1
        End If
        If moyGR > 0 Then
            minGrubb = moyGR * 0.9
            maxGrubb = moyGR * 1.1
        End If
        If moyGR < 0 Then
            minGrubb = moyGR * 1.1
            maxGrubb = moyGR * 0.9
        End If
        minGrubb = Math.Min(minGrubb, tab.Min)
        maxGrubb = Math.Max(maxGrubb, tab.Max)

    End Sub
#End Region
    ''' <summary>
    ''' renvoie true s'il y a des aberrants.
    ''' </summary>
    ''' <param name="samp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function has_outlier(ByVal samp As Sample) As Boolean
        Dim alpha As Double = 0.05
        Dim T_stud As Double
        If samp.Count < 3 Then
            Return False
        End If

        Dim sigma As Double = STD(samp)
        Dim u As Double
        Dim moy As Double = samp.Average()
        Dim n As Integer
        n = samp.Count
        ' Same critical value as in grubb, but in a single pass: only the current extremes are
        ' compared with mean ± u·sigma. At least 3 points are needed so that n − 2 is at least 1.
        T_stud = Math.Abs(loiStudent_inverse(alpha / (2 * n), n - 2))
        u = (n - 1) / (n ^ 0.5) * (T_stud ^ 2 / (n - 2 + T_stud ^ 2)) ^ 0.5
        Dim maxi As Double = moy + u * sigma
        Dim mini As Double = moy - u * sigma
        If samp.Maximum > maxi Then Return True
        If samp.Minimum < mini Then Return True
        Return False

    End Function

    ''' <summary>
    ''' attention cette fonction ne detecte qu'un seul aberrant par tableau
    ''' le test necessite au minimum 3 points pour fonctionner revoie false s'il n'y a pas d'aberrant
    ''' </summary>
    ''' <param name="ordre"></param>
    ''' <param name="Dixon_théo"></param>
    ''' <param name="Dixon_Observ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Dixon(ByVal ordre() As Double, ByRef Dixon_théo As Double, ByRef Dixon_Observ As Double) As Boolean
        Dim r As Double
        ' Critical ratios indexed by the point count n. Entries 0 to 2 are placeholders, so only 3
        ' ≤ n ≤ 30 is looked up.
        Dim Tab() As Double =
       {0, 0, 0,
        0.941,
        0.831,
      0.717,
        0.621,
       0.570,
       0.524,
        0.492,
       0.464,
        0.447,
       0.429,
        0.413,
        0.397,
       0.387,
        0.376,
        0.365,
        0.354,
      0.347,
        0.34,
        0.334,
        0.328,
        0.321,
        0.315,
        0.316,
        0.313,
        0.31,
        0.307,
        0.304,
        0.3}
        ' Sorts the caller's array in place, since an array passed ByVal still shares its
        ' elements.
        Array.Sort(ordre)
        Dim n As Integer = UBound(ordre) + 1
        If (n > 2 And n < 31) Then
            ' The ratio uses whichever end has the larger gap to its neighbour, divided by the
            ' full range. Example: 1, 2, 3, 4, 10 gives gaps 1 and 6 and r = 6/9 ≈ 0.667. That is
            ' below the n = 5 value of 0.717, so no outlier is reported.
            Dim m As Double = Math.Abs(ordre(1) - ordre(0))
            If (m > Math.Abs(ordre(n - 1) - ordre(n - 2))) Then
                r = Math.Abs(ordre(1) - ordre(0)) / (ordre(n - 1) - ordre(0))
            Else
                r = Math.Abs(ordre(n - 1) - ordre(n - 2)) / (ordre(n - 1) - ordre(0))
            End If
            If (r > Tab(n)) Then
                Dixon = True
            Else : Dixon = False
            End If
            Dixon_théo = Tab(n)
            Dixon_Observ = r
        Else : Dixon_théo = 0 : Dixon_Observ = 0
        End If
        ' A ratio of exactly 1, where the gap spans the whole range, is reported as no outlier
        ' with an observed ratio of 0.
        If (Dixon_Observ = 1) Then
            Dixon = False
            Dixon_Observ = 0
        End If
        Return Dixon
    End Function
    ''' <summary>
    ''' attention cette fonction ne detecte qu'un seul aberrant par tableau
    ''' le test necessite au minimum 3 points pour fonctionner revoie false s'il n'y a pas d'aberrant
    ''' </summary>
    ''' <param name="ordre"></param>
    ''' <param name="Dixon_théo"></param>
    ''' <param name="Dixon_Observ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Dixon(ByVal ordre As Sample, ByRef Dixon_théo As Double, ByRef Dixon_Observ As Double) As Boolean

        Dim n As Integer = ordre.Count
        ' Outside 3 to 30 points the function returns False and both ratios are 0.
        If (n > 2 And n < 31) Then
            Return Dixon(ordre.ToArray, Dixon_théo, Dixon_Observ)

        Else : Dixon_théo = 0 : Dixon_Observ = 0
        End If
    End Function

#Region "NORMALITE"
    Public Shared Function anderson(ByVal samp As Sample, ByRef p As Double) As Boolean
        Return Math_Stat_C.Function_stat.Anderson(samp, p)
    End Function
#End Region

#Region "reperres du chi²"

    ''' <summary>
    '''  table des fractile de la loi de student
    '''  http://www.physics.csbsju.edu/stats/t-table.html
    ''' </summary>
    ''' <param name="ddl"></param>
    ''' <param name="k"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function q_student_range(ByVal ddl As Integer, ByVal k As Integer) As Double
        ' Rows 0 to 19 hold 1 to 20 degrees of freedom. Rows 20 to 25 are the anchors that the
        ' interpolation below reaches at 24, 30, 40, 60, 120 and 300 degrees. Columns are indexed
        ' by k directly, and columns 0 and 1 are zero.
        Dim t(,) As Double = {
        {0, 0, 17.969, 26.976, 32.819, 37.082, 40.408, 43.119, 45.397, 47.357, 49.071, 50.59, 51.96, 53.2, 54.33,
        55.36, 56.32, 57.22, 58.04, 58.83, 59.56},
        {0, 0, 6.085, 8.331, 9.798, 10.881, 11.734, 12.435, 13.027, 13.539, 13.988, 14.39, 14.75, 15.08, 15.38, 15.65,
        15.91, 16.14, 16.37, 16.57, 16.77},
        {0, 0, 4.501, 5.91, 6.825, 7.502, 8.037, 8.478, 8.852, 9.177, 9.462, 9.717, 9.946, 10.15, 10.35, 10.53, 10.69,
        10.84, 10.98, 11.11, 11.24},
        {0, 0, 3.926, 5.04, 5.757, 6.287, 6.706, 7.053, 7.347, 7.602, 7.826, 8.027, 8.208, 8.373, 8.525, 8.664, 8.794,
        8.914, 9.028, 9.134, 9.233},
        {0, 0, 3.635, 4.602, 5.218, 5.673, 6.033, 6.33, 6.582, 6.801, 6.995, 7.168, 7.324, 7.466, 7.596, 7.717, 7.828,
        7.932, 8.03, 8.122, 8.208},
        {0, 0, 3.46, 4.339, 4.896, 5.305, 5.628, 5.895, 6.122, 6.319, 6.493, 6.649, 6.789, 6.917, 7.034, 7.143, 7.244,
        7.338, 7.426, 7.508, 7.587},
        {0, 0, 3.344, 4.165, 4.681, 5.06, 5.359, 5.606, 5.815, 5.997, 6.158, 6.302, 6.431, 6.55, 6.658, 6.759, 6.852,
        6.939, 7.02, 7.097, 7.17},
        {0, 0, 3.261, 4.041, 4.529, 4.886, 5.167, 5.399, 5.596, 5.767, 5.918, 6.054, 6.175, 6.287, 6.389, 6.483, 6.571,
         6.653, 6.729, 6.802, 6.87},
        {0, 0, 3.199, 3.948, 4.415, 4.755, 5.024, 5.244, 5.432, 5.595, 5.738, 5.867, 5.983, 6.089, 6.186, 6.276, 6.359,
         6.437, 6.51, 6.579, 6.644},
        {0, 0, 3.151, 3.877, 4.327, 4.654, 4.912, 5.124, 5.304, 5.46, 5.598, 5.722, 5.833, 5.935, 6.028, 6.114, 6.194,
         6.269, 6.339, 6.405, 6.467},
        {0, 0, 3.113, 3.82, 4.256, 4.574, 4.823, 5.028, 5.202, 5.353, 5.486, 5.605, 5.713, 5.811, 5.901, 5.984, 6.062,
         6.134, 6.202, 6.265, 6.326},
        {0, 0, 3.081, 3.773, 4.199, 4.508, 4.75, 4.95, 5.119, 5.265, 5.395, 5.511, 5.615, 5.71, 5.798, 5.878, 5.953,
         6.023, 6.089, 6.151, 6.209},
        {0, 0, 3.055, 3.734, 4.151, 4.453, 4.69, 4.884, 5.049, 5.192, 5.318, 5.431, 5.533, 5.625, 5.711, 5.789, 5.862,
         5.931, 5.995, 6.055, 6.112},
        {0, 0, 3.033, 3.701, 4.111, 4.407, 4.639, 4.829, 4.99, 5.13, 5.253, 5.364, 5.463, 5.554, 5.637, 5.714, 5.786,
         5.852, 5.915, 5.974, 6.029},
        {0, 0, 3.014, 3.673, 4.076, 4.367, 4.595, 4.782, 4.94, 5.077, 5.198, 5.306, 5.404, 5.493, 5.574, 5.649, 5.72,
         5.785, 5.846, 5.904, 5.958},
        {0, 0, 2.998, 3.649, 4.046, 4.333, 4.557, 4.741, 4.896, 5.031, 5.15, 5.256, 5.352, 5.439, 5.52, 5.593, 5.662,
         5.727, 5.786, 5.843, 5.897},
        {0, 0, 2.984, 3.628, 4.02, 4.303, 4.524, 4.705, 4.858, 4.991, 5.108, 5.212, 5.307, 5.392, 5.471, 5.544, 5.612,
         5.675, 5.734, 5.79, 5.842},
        {0, 0, 2.971, 3.609, 3.997, 4.276, 4.494, 4.673, 4.824, 4.955, 5.071, 5.174, 5.267, 5.352, 5.429, 5.501, 5.568,
         5.63, 5.688, 5.743, 5.794},
        {0, 0, 2.96, 3.593, 3.977, 4.253, 4.468, 4.645, 4.794, 4.924, 5.037, 5.14, 5.231, 5.315, 5.391, 5.462, 5.528,
         5.589, 5.647, 5.701, 5.752},
        {0, 0, 2.95, 3.578, 3.958, 4.232, 4.445, 4.62, 4.768, 4.895, 5.008, 5.108, 5.199, 5.282, 5.357, 5.427, 5.493,
         5.553, 5.61, 5.663, 5.714},
          {0, 0, 2.919, 3.532, 3.901, 4.166, 4.373, 4.541, 4.684, 4.807, 4.915, 5.01, 5.099, 5.179, 5.251, 5.319, 5.381,
          5.439, 5.494, 5.545, 5.594},
        {0, 0, 2.888, 3.486, 3.845, 4.102, 4.301, 4.464, 4.601, 4.72, 4.824, 4.917, 5.001, 5.077, 5.147, 5.211, 5.271,
         5.327, 5.379, 5.429, 5.475},
        {0, 0, 2.858, 3.442, 3.791, 4.039, 4.232, 4.388, 4.521, 4.634, 4.735, 4.824, 4.904, 4.977, 5.044, 5.106, 5.163,
         5.216, 5.266, 5.313, 5.358},
        {0, 0, 2.829, 3.397, 3.737, 3.977, 4.164, 4.314, 4.443, 4.556, 4.654, 4.732, 4.808, 4.878, 4.942, 5.001, 5.056,
         5.107, 5.154, 5.199, 5.241},
        {0, 0, 2.8, 3.356, 3.685, 3.917, 4.096, 4.241, 4.363, 4.468, 4.56, 4.641, 4.714, 4.781, 4.842, 4.898, 4.95,
         4.998, 5.044, 5.086, 5.126},
         {0, 0, 2.7718, 3.3145, 3.6332, 3.8576, 4.03, 4.1696, 4.2863, 4.3865, 4.4751, 4.552, 4.622, 4.6849, 4.743, 4.796,
         4.845, 4.891, 4.934, 4.974, 5.012}}
        ' Degrees above 300 use the last row, and k above 20 uses column 20.
        ddl = Math.Min(300, ddl)
        k = Math.Min(20, k)
        If (ddl = 0 Or k = 0) Then
            Return 0
        Else
            Dim a, b As Double
            Select Case ddl
                Case Is < 21
                    Return t(ddl - 1, k)
                ' Linear interpolation between neighbouring anchor rows. Example: ddl = 50 and k =
                ' 3 give 3.442 + (10/20)·(3.397 − 3.442) ≈ 3.420.
                Case Is < 25
                    a = t(19, k)
                    b = t(20, k)
                    Return a + (ddl - 20) / 4 * (b - a)
                Case Is < 31
                    a = t(20, k)
                    b = t(21, k)
                    Return a + (ddl - 24) / 6 * (b - a)
                Case Is < 41
                    a = t(21, k)
                    b = t(22, k)
                    Return a + (ddl - 30) / 10 * (b - a)
                Case Is < 61
                    a = t(22, k)
                    b = t(23, k)
                    Return a + (ddl - 40) / 20 * (b - a)
                Case Is < 121
                    a = t(23, k)
                    b = t(24, k)
                    Return a + (ddl - 60) / 60 * (b - a)
                Case Is < 301
                    a = t(24, k)
                    b = t(25, k)
                    Return a + (ddl - 120) / 180 * (b - a)
            End Select
        End If
    End Function
#End Region

    ''' <summary>
    ''' attention test de normalité seulement pour échantillons de 7 à 2999
    ''' </summary>
    ''' <param name="samp"></param>
    ''' <param name="moy_form"></param>
    ''' <param name="sig_form"></param>
    ''' <param name="p"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function p_valueform(ByRef samp As Sample, ByRef moy_form As Double, ByRef sig_form As Double, ByRef p As Double) As Boolean

        Dim sampForm As New Sample
        Dim tabOrdreInitial() As Double
        Dim icompt As Integer = 1
        tabOrdreInitial = samp.ToArray
        Array.Sort(tabOrdreInitial)
        Dim imo2 As Double

        For Each element In tabOrdreInitial
            imo2 += element ^ 2
        Next

        ' imo2 is the mean of the squares, and a = mean / √imo2. The absolute value of a is at
        ' most 1, since the mean never exceeds the root mean square.
        imo2 = imo2 / samp.Count
        Dim x2 As Double = samp.PopulationMean.Value()
        Dim a As Double = x2 / imo2 ^ 0.5

        Dim lamda As Double
        ' Piecewise fit from a to lamda. Below 0.7978 lamda is 0, and from 0.997 on it is fixed at
        ' 25.
        Select Case a
            Case Is < 0.7978
                lamda = 0

            Case Is < 0.798
                lamda = 1500 * a - 1196.7

            Case Is < 0.8
                lamda = -25000 * a ^ 2 + 40025 * a - 16019.55

            Case Is < 0.825
                lamda = 31851.85185 * a ^ 3 - 78188.88889 * a ^ 2 + 63992.3545 * a - 17460.69016

            Case Is < 0.96
                lamda = 926.6643215 * a ^ 3 - 2406.153194 * a ^ 2 + 2094.248695 * a - 609.4213167
            Case Is < 0.99
                lamda = 202222.2222 * a ^ 3 - 588352.3809 * a ^ 2 + 570657.4682 * a - 184515.7352
            Case Is < 0.997
                lamda = 124571.429 * a ^ 2 - 246686.286 * a + 122133.986
            Case Else
                lamda = 25
        End Select
        ' moy_form² + sig_form² = imo2 for any lamda, so the fitted law keeps the sample's mean
        ' square. With lamda = 0, moy_form is 0 and sig_form is √imo2.
        Dim sigform As Double = 1 / (1 + lamda ^ 2) ^ 0.5
        Dim moyform As Double = lamda / (1 + lamda ^ 2) ^ 0.5
        moy_form = moyform * imo2 ^ 0.5
        sig_form = sigform * imo2 ^ 0.5
        ' At each midpoint xi between consecutive sorted values this stores P(−xi < X < xi) for X
        ' normal with moy_form and sig_form, which is the cumulative law of |X|. The 1 added after
        ' the loop closes the last class.
        For icompt = 1 To tabOrdreInitial.Count - 1
            Dim xi As Double = (tabOrdreInitial(icompt - 1) + tabOrdreInitial(icompt)) / 2
            sampForm.Add(LoiNormalecum((xi - moy_form) / sig_form) - LoiNormalecum((-xi - moy_form) / sig_form))
        Next

        sampForm.Add(1)
        icompt = 1
        Dim pi As Double = 0
        Dim Khi2 As Double = 0
        Dim k As Integer = 0
        Dim sort As Boolean = False
        Dim Njtheo As Double
        Dim Njtheo1 As Double
        Dim nj As Integer
        ' Groups the sorted data into classes. A boundary is placed only between two different
        ' values, and only where both the class's expected count and the expected count beyond it
        ' exceed 1. nj counts the observations in the current class, and pi is the cumulative
        ' probability at the previous boundary.
        While sort = False
            nj = 0
            Dim arrete As Boolean = False
            While (arrete = False)
                If (Not tabOrdreInitial(icompt) = tabOrdreInitial(icompt - 1)) Then
                    Njtheo = (sampForm(icompt - 1) - pi) * tabOrdreInitial.Count
                    Njtheo1 = (1 - sampForm(icompt - 1)) * tabOrdreInitial.Count
                    If (Njtheo > 1 And Njtheo1 > 1) Then
                        Njtheo = (sampForm(icompt - 1) - pi)
                        pi = sampForm(icompt - 1)
                        arrete = True
                        k += 1
                    End If
                End If
                icompt += 1
                nj += 1
                If (icompt = tabOrdreInitial.Count) Then
                    arrete = True
                    nj += 1
                End If
            End While
            ' The last class takes all the remaining probability 1 − pi.
            If (icompt = tabOrdreInitial.Count) Then
                Khi2 = Khi2 + ((1 - pi) * tabOrdreInitial.Count - nj) ^ 2 / ((1 - pi) * tabOrdreInitial.Count)
                sort = True
            Else : Khi2 = Khi2 + (Njtheo * tabOrdreInitial.Count - nj) ^ 2 / (Njtheo * tabOrdreInitial.Count)
            End If
        End While
        ' The chi-square law gets k − 2 degrees of freedom because two parameters were fitted;
        ' with fewer than 3 classes p is 0. At least 2 values are needed, since the class loop
        ' starts at index 1.
        If (k < 3) Then
            p = 0
        Else
            Dim distr2 As New Meta.Numerics.Statistics.Distributions.ChiSquaredDistribution(k - 2)
            p = distr2.RightProbability(Khi2)
        End If


    End Function


    ''' <summary>
    ''' renvoie x tel que P(-x &lt; X &lt; x) = pcible pour la loi normale (moyenne, sigma)
    ''' </summary>
    ''' <param name="pcible">(0,1)</param>
    ''' <param name="moyenne"></param>
    ''' <param name="sigma"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function inverseprob_loiDF(ByVal pcible As Double, ByVal moyenne As Double, ByVal sigma As Double) As Double
        Dim bi As Meta.Numerics.Statistics.Distributions.NormalDistribution = New Meta.Numerics.Statistics.Distributions.NormalDistribution(moyenne, sigma)
        Dim reponse As Double = 1
        Dim x0 As Double = moyenne
        Dim dx As Double = 0
        Dim x1 As Double = moyenne + 10 * sigma
        ' Bisection on x0 between dx (lower bound) and x1 (upper bound, initially mean + 10σ)
        ' until P(−x0 < X < x0) is within 1e-4 of pcible. pcible must lie strictly inside (0, 1)
        ' and be reachable below mean + 10σ, or the loop does not end.
        While (reponse >= 0.0001)
            Dim p As Double = bi.LeftProbability(x0) - bi.LeftProbability(-x0)
            reponse = Math.Abs(p - pcible)
            If (reponse < 0.0001) Then
                Exit While
            ElseIf (p - pcible > 0) Then
                x1 = x0
                x0 = dx + (x0 - dx) / 2
            ElseIf (p - pcible < 0) Then
                dx = x0
                x0 = (x1 - x0) / 2 + x0
            End If
        End While
        Return x0
    End Function

#End Region
#End Region

#Region "Trigo"
    ''' <summary>
    ''' La fonction sinus hyperbolique inverse
    ''' </summary>
    ''' <param name="value">Une valeur</param>
    ''' <returns>Le sinus hyperbolique inverse de la valeur spécifiée</returns>
    Public Function ASinH(ByVal value As Double) As Double
        ' Unlike the rest of the class, the hyperbolic functions are instance members, so callers
        ' need a Math_stat object.
        Return Math.Log(value + Math.Sqrt(value * value + 1))
    End Function

    ''' <summary>
    ''' La fonction cosinus hyperbolique inverse
    ''' </summary>
    ''' <param name="value">Une valeur</param>
    ''' <returns>Le cosinus hyperbolique inverse de la valeur spécifiée</returns>
    Public Function ACosH(ByVal value As Double) As Double
        ' value must be at least 1, otherwise the result is NaN.
        Return Math.Log(value + Math.Sqrt(value * value - 1))
    End Function

    ''' <summary>
    ''' La fonction tangente hyperbolique inverse
    ''' </summary>
    ''' <param name="value">Une valeur</param>
    ''' <returns>La tangente hyperbolique inverse de la valeur spécifiée</returns>
    Public Function ATanH(ByVal value As Double) As Double
        Return Math.Log((1 / value + 1) / (1 / value - 1)) / 2
    End Function

    ''' <summary>
    ''' La fonction cotangente hyperbolique inverse
    ''' </summary>
    ''' <param name="value">Une valeur</param>
    ''' <returns>La cotangente hyperbolique inverse de la valeur spécifiée</returns>
    Public Function ACotH(ByVal value As Double) As Double
        ' The absolute value of value must exceed 1.
        Return Math.Log((value + 1) / (value - 1)) / 2
    End Function

    ''' <summary>
    ''' La fonction sécante hyperbolique inverse
    ''' </summary>
    ''' <param name="value">Une valeur</param>
    ''' <returns>La sécante hyperbolique inverse de la valeur spécifiée</returns>
    Public Function ASecH(ByVal value As Double) As Double
        ' value must lie in (0, 1].
        Return Math.Log((Math.Sqrt(1 - value * value) + 1) / value)
    End Function

    ''' <summary>
    ''' La fonction cosécante hyperbolique inverse
    ''' </summary>
    ''' <param name="value">Une valeur</param>
    ''' <returns>La cosécante hyperbolique inverse de la valeur spécifiée</returns>
    Public Function ACscH(ByVal value As Double) As Double
        ' Math.Sign keeps the result right for negative values; value must not be 0.
        Return Math.Log((Math.Sign(value) _
        * Math.Sqrt(1 + value * value) + 1) / value)
    End Function
#End Region

#Region "reperre graphique"

    ''' <summary>
    ''' intervalle de confiance du skewness avec alpha= 0.05 ou0.01
    ''' </summary>
    ''' <param name="n"></param>
    ''' <param name="alpha"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Skewness_alpha(ByVal n As Integer, ByVal alpha As Double) As Double
        Dim logn As Double = Math.Log10(n)
        ' alpha is matched by exact Double equality, so only the literals 0.05 and 0.01 select a
        ' polynomial in log10(n). Any other value gives 0.5.
        Select Case alpha

            Case 0.05
                Return (0.0203 * (logn ^ 5)) - (0.2592 * (logn ^ 4)) + (1.2554 * (logn ^ 3)) _
                  - (2.7313 * (logn ^ 2)) + (2.1016 * logn) + 0.5637
            Case 0.01
                Return (-0.024 * (logn ^ 6)) + (0.3764 * (logn ^ 5)) - (2.4062 * (logn ^ 4)) _
                  + (7.9723 * (logn ^ 3)) - (14.087 * (logn ^ 2)) + (11.556 * logn) - 1.9813
            Case Else : Return 0.5
        End Select

    End Function

    ''' <summary>
    '''  intervalle de confiance du kurtosis avec alpha = 0.01, 0.05, 0.95, or 0.99
    ''' </summary>
    ''' <param name="n"></param>
    ''' <param name="alpha"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Kurtosis_alpha(ByVal n As Integer, ByVal alpha As Double) As Double
        Dim logn As Double = Math.Log10(n)

        ' Exact matches are tried first. Other values above or below 0.5 fall to the last two
        ' branches, and exactly 0.5 matches none and returns 0.
        Select Case alpha

            Case 0.01
                Return (-0.01087642819605 * (logn ^ 6)) + (0.15636010030553 * (logn ^ 5)) _
                    - (0.89200229904994 * (logn ^ 4)) + (2.55425615861399 * (logn ^ 3)) _
                    - (3.96162527761745 * (logn ^ 2)) + (4.00253018904485 * logn) - 0.45271978797758
            Case 0.05
                Return (-0.00677580305355154 * (logn ^ 6)) + (0.0898515239014338 * (logn ^ 5)) _
                    - (0.464484759617902 * (logn ^ 4)) + (1.18777462004432 * (logn ^ 3)) _
                    - (1.74662882657267 * (logn ^ 2)) + (2.31972893071197 * logn) + 0.18176434291624
            Case 0.95
                Return (-0.0356508681076884 * (logn ^ 6)) + (0.588600171945214 * (logn ^ 5)) _
                    - (4.02634882646088 * (logn ^ 4)) + (14.5847930003175 * (logn ^ 3)) _
                    - (29.2636142844562 * (logn ^ 2)) + (29.9238513347429 * logn) - 7.83365718395205
            Case 0.99
                Return (-0.04857730646 * (logn ^ 6)) + (0.87562819326 * (logn ^ 5)) _
                    - (6.48044064243 * (logn ^ 4)) + (25.06885195045 * (logn ^ 3)) _
                    - (52.7792022489242 * (logn ^ 2)) + (55.38473191163 * logn) - 17.03839389386
            Case Is > 0.5
                Return (-0.0356508681076884 * (logn ^ 6)) + (0.588600171945214 * (logn ^ 5)) _
                    - (4.02634882646088 * (logn ^ 4)) + (14.5847930003175 * (logn ^ 3)) _
                    - (29.2636142844562 * (logn ^ 2)) + (29.9238513347429 * logn) - 7.83365718395205
            Case Is < 0.5
                Return (-0.00677580305355154 * (logn ^ 6)) + (0.0898515239014338 * (logn ^ 5)) _
                   - (0.464484759617902 * (logn ^ 4)) + (1.18777462004432 * (logn ^ 3)) _
                   - (1.74662882657267 * (logn ^ 2)) + (2.31972893071197 * logn) + 0.18176434291624
        End Select

    End Function
#End Region

#Region "couleur"


    ''' <summary>
    ''' applique une couleur gradué selon la valeur par rapport à sa valeur mini et maxi
    ''' la teinte passe du bleu ( valeur mini) au rouge(valeur maxi) par le vert au milieu de la fourchette
    ''' </summary>
    ''' <param name="Mini"></param>
    ''' <param name="maxi"></param>
    ''' <param name="valeur"></param>
    ''' <param name="alpha"></param>
    ''' <param name="R"></param>
    ''' <param name="G"></param>
    ''' <param name="B"></param>
    Public Shared Sub couleurgraduée(ByVal Mini As Double,
                                     ByVal maxi As Double,
                                     ByVal valeur As Double,
                                     ByVal alpha As Double,
                                     ByRef R As Short,
                                     ByRef G As Short,
                                     ByRef B As Short)
        ' An empty or inverted range leaves R, G and B unchanged.
        If Mini >= maxi Then
            Exit Sub
        End If
        Dim arrete1 As Double = Mini + (maxi - Mini) / 4
        Dim arrete2 As Double = Mini + (maxi - Mini) / 2
        Dim arrete3 As Double = Mini + 3 * (maxi - Mini) / 4
        ' Four equal bands: blue to cyan (G from 105 to 255), cyan to green (B down to 0), green
        ' to yellow (R up to 255), then yellow to (255, 105, 0) at maxi. Values above maxi match
        ' no band and leave the colour unchanged. Example: a range of 0 to 100 and a value of 10
        ' give G = 150·10/25 + 105 = 165, so (0, 165, 255).
        Select Case valeur
            Case Is < arrete1
                R = 0
                G = 150 * (valeur - Mini) / (arrete1 - Mini) + 105
                B = 255
            Case Is < arrete2
                R = 0
                G = 255
                B = 255 * (arrete2 - valeur) / (arrete2 - arrete1)
            Case Is < arrete3
                R = 255 * (valeur - arrete2) / (arrete3 - arrete2)
                G = 255
                B = 0
            Case Is <= maxi
                R = 255
                G = 150 * (maxi - valeur) / (maxi - arrete3) + 105
                B = 0
        End Select
        ' Blends toward white: alpha 1 keeps the colour, and smaller values lighten it; alpha ≤ 0
        ' skips the blend. The Short assignment rounds, so alpha 0.5 on R = 0 gives 127.5, stored
        ' as 128.
        If (alpha > 0) Then
            R = alpha * R + (1 - alpha) * 255
            G = alpha * G + (1 - alpha) * 255
            B = alpha * B + (1 - alpha) * 255
        End If

    End Sub

#End Region

#Region "transformations non linéaires"
    ''' <summary>
    ''' Three-parameter fit y = a1 + b1·ln(x − c1) built from the 5 %, 50 % and 95 % sample
    ''' quantiles. The transformed sample goes to data_sortie.
    ''' </summary>
    Public Class lognormal3
        ''' <summary>
        '''  échantillons en entrée: valeurs > 0
        ''' </summary>
        ''' <remarks></remarks>
        Private sam As Sample
        Public data_sortie As New Sample 'log(x-c)
        Public transformation_OK As Boolean = True 'si erreur(valeur < 0)==>false
        Public a1 As Double
        Public b1 As Double
        Public c1 As Double

        Public Sub New(ByVal tab As Sample)
            sam = tab
            Dim u5 As Double = -1.644853627
            Dim m50 As Double = sam.InverseLeftProbability(0.5)
            Dim m5 As Double = sam.InverseLeftProbability(0.05)
            Dim m95 As Double = sam.InverseLeftProbability(0.95)
            Dim M As Double
            M = Math.Log((m50 - m5) / (m95 - m50))
            b1 = u5 / M
            a1 = -b1 * Math.Log((m50 - m5) / (1 - Math.Exp(u5 / b1)))
            ' Before the cap below, this c1 makes ln(m50 − c1) = −a1/b1, so the median maps to 0.
            c1 = m50 - Math.Exp(-a1 / b1)
            ' Keeps c1 below the sample minimum by 1 % of the range so that every x − c1 is
            ' positive. Example: minimum 10 and maximum 20 give c1 ≤ 9.9.
            c1 = Math.Min(c1, sam.Minimum - (sam.Maximum - sam.Minimum) / 100)
            ' Any NaN coefficient marks the fit as failed and leaves data_sortie empty.
            If (Double.IsNaN(a1) Or Double.IsNaN(b1) Or Double.IsNaN(c1)) Then
                transformation_OK = False
            Else
                For Each element In sam

                    data_sortie.Add(a1 + b1 * Math.Log(element - c1))

                Next

            End If

        End Sub
        ''' <summary>
        ''' renvoie le pvalue d'anderson du d'echantillon transformé
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function fitlog3() As Double
            ' p is filled through the ByRef argument of anderson. The result is 0 when the
            ' transformation failed.
            If (transformation_OK) Then
                Dim p As Double
                anderson(data_sortie, p)
                Return p
            Else : Return 0
            End If
        End Function
        ''' <summary>
        ''' transforme un x avec la transfo linéaire
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function transforme(x As Double) As Double
            ' x must be greater than c1.
            Return (a1 + b1 * Math.Log(x - c1))
        End Function

        ''' <summary>
        '''   transforme un x avec l'inverse de la transfo linéaire
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function transformeinverse(x As Double) As Double
            ' Inverse of transforme.
            Return Math.Exp((x - a1) / b1) + c1
        End Function
        ''' <summary>
        ''' densité de probabilité
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ProbabilityDensity(x As Double) As Double
            ' b1/(x - c1) is the derivative of transforme, so the normal density becomes that of x.
            Return dist1.ProbabilityDensity(transforme(x)) * b1 / (x - c1)
        End Function
        ''' <summary>
        ''' Loi cumulative gauche
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function leftProbability(x As Double) As Double
            Return dist1.LeftProbability(transforme(x))
        End Function
        ''' <summary>
        ''' Field initializers run at construction whatever their position in the class, so dist1
        ''' exists before any method is called.
        ''' </summary>
        Private dist1 As New Meta.Numerics.Statistics.Distributions.NormalDistribution
        ''' <summary>
        ''' loi cumulative droite
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function rightProbability(x As Double) As Double
            Return dist1.RightProbability(transforme(x))
        End Function

    End Class
#End Region


#Region "Rayleight"

    ''' <summary>
    ''' loi de rayleight 
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Rayleight
        Public sigma As Double
        Public p_value As Double
        Private max As Double
        ''' <summary>
        ''' creation de la distribution à partir de maximum vraisemblance avec sigma=somme des x²/2n
        ''' </summary>
        ''' <param name="tab"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal tab As Sample)
            ' Maximum-likelihood sigma = √(Σx²/(2n)). Example: {1, 2, 3} gives √(14/6) ≈ 1.528.
            Dim S As Double
            For Each Element In tab
                S = S + Element ^ 2
            Next
            S = (S / (2 * tab.Count)) ^ 0.5
            sigma = S
            ' max bounds the search in InverseLeftProbability. GoodnessOfFit runs last because it
            ' needs sigma.
            max = tab.Maximum()
            GoodnessOfFit(tab)

        End Sub
        ''' <summary>
        ''' renvoir la densité de proba pour x
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ProbabilityDensity(x As Double) As Double
            Return x * Math.Exp(-x ^ 2 / (2 * sigma ^ 2)) / sigma ^ 2
        End Function
        ''' <summary>
        '''  renvoir la probabilité cumulée à gauche
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function LeftProbability(x As Double) As Double
            Return 1 - Math.Exp(-x ^ 2 / (2 * sigma ^ 2))
        End Function
        ''' <summary>
        ''' renvoir la probabilité inverse 0,1
        ''' si trop long > voir à changer
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function InverseLeftProbability(x As Double) As Double
            ' Bisection on [0, 5·max]. It stops when the cumulative value is within 1e-4 of x or
            ' when the bracket is narrower than max/5000. A quantile above 5·max comes out near
            ' the upper bound.
            Dim inf As Double = 0
            Dim sup As Double = max * 5
            Dim y As Double = 1
            Dim cible As Double
            While (Not ((Math.Abs(y) < 0.0001) Or ((sup - inf) < max / 5000)))
                cible = (sup + inf) / 2
                y = 1 - Math.Exp(-cible ^ 2 / (2 * sigma ^ 2)) - x
                Select Case y
                    Case Is >= 0
                        sup = cible
                    Case Is < 0
                        inf = cible
                End Select
            End While
            Return cible

        End Function
        ''' <summary>
        ''' P(X>x)
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function rightProbability(x As Double) As Double
            Return Math.Exp(-x ^ 2 / (2 * sigma ^ 2))
        End Function
        ''' <summary>
        ''' utilise le critere d'anderson modifié le p_value est accessible par variable
        ''' </summary>
        ''' <param name="tab"></param>
        ''' <remarks></remarks>
        Public Sub GoodnessOfFit(ByVal tab As Sample)
            Dim I As Integer
            Dim S As Double
            Dim Tabordre() As Double
            Tabordre = tab.ToArray()
            Array.Sort(Tabordre)
            ' Anderson–Darling statistic on the sorted data, pairing the i-th smallest value with
            ' the i-th largest. The (1 + 0.6/n) factor below adjusts it for small samples.
            For I = 1 To tab.Count
                S = S + (2 * I - 1) * (Math.Log(LeftProbability(Tabordre(I - 1))) +
                                       Math.Log(1 - LeftProbability(Tabordre(Tabordre.Count - I))))
            Next
            S = -tab.Count - (1 / tab.Count) * S
            S = S * (1 + 0.6 / tab.Count)
            p_value = 10 ^ (-0.109083947 * S ^ 2 - 0.816058839 * S + 2.003643102) / 100

            ' p_value is clamped to [0, 1].
            p_value = Math.Min(p_value, 1)
            p_value = Math.Max(p_value, 0)

        End Sub

    End Class

#End Region

End Class
