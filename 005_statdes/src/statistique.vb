''' <summary>
''' Provides numeric helpers for statistics: approximate normal, chi-square, F and Student
''' probabilities, an inverse normal, random normal draws and a Monte Carlo gamma value. The normal
''' cumulative function is the hub. khi2 and LoiF turn their statistic into a normal score and pass
''' it on, and loinormale_inverse searches it by bisection. That function is only called with a
''' nonnegative argument, so callers fold negative scores with 1 − F(−z). stat_des stands apart and
''' computes mean, spread and range in one pass over an array.
''' </summary>
Module statistique

 Function pi() As Double
        pi = 4 * Math.Atan(1)
    End Function
    Function puiss(ByRef x As Double, ByRef y As Double) As Double
        ' Computes x^y as exp(y·ln x), so x must be positive.
        puiss = Math.Exp(y * Math.Log(x))
    End Function


    Function LoiF(ByRef f As Double, ByRef n1 As Short, ByRef n2 As Short) As Double
        Dim l As Double
        ' A cube-root transform turns the F value into an approximately standard normal score, and
        ' the result is the normal cumulative probability of that score.
        l = (Math.Pow(f, 1 / 3) * (1 - 2 / (9 * n2)) + (2 / (9 * n1)) - 1) / Math.Sqrt((2 / (9 * n1)) + (Math.Pow(f, 2 / 3) * (2 / (9 * n2))))
        ' As in khi2, a negative score goes through symmetry.
        If l >= 0 Then LoiF = LoiNormalecum(l) Else LoiF = 1 - LoiNormalecum(-l)
    End Function

    Function gauss(ByRef ecartype As Double) As Double
        Dim u1 As Double, u2 As Double, mygauss As Double
        Static semé As Boolean ' seeded once: reseeding from the clock at each draw repeated the same values
        mygauss = 5
        If Not semé Then Randomize() : semé = True
        ' mygauss starts at 5 so the loop runs at least once; draws beyond 3 are rejected, so the
        ' result stays within ±3·ecartype.
        While Math.Abs(mygauss) > 3
            u1 = Rnd()
            u2 = Rnd()
            ' Combines two uniform draws into one normal deviate in the Box–Muller manner.
            mygauss = Math.Sqrt(-2 * Math.Log(u1)) * Math.Cos(360 * u2)
        End While
        gauss = mygauss * ecartype
    End Function
    Function loi_normale(ByVal x As Double, ByVal moy As Double, ByVal sig As Double) As Double

        loi_normale = 1 / (sig * 2.51) * Math.Exp(-0.5 * ((x - moy) / sig) ^ 2)

    End Function
    Function khi2(ByVal x As Double, ByVal ddl As Integer) As Double
        Dim lkhi2 As Double, sans_signe_r As Double, pr As Double, m1 As Double, m2 As Double
        m1 = 4.5 * ddl
        m2 = 0.5
        pr = puiss(m1, m2)
        m1 = x / ddl
        m2 = 1 / 3
        ' Cube-root normal approximation: with ddl=2 and x=2, pr=3 and lkhi2=3·(1+1/9−1)≈0.333,
        ' giving a lower-tail probability near 0.63.
        lkhi2 = pr * (puiss(m1, m2) + 2 / (9 * ddl) - 1)
        If lkhi2 >= 0 Then
            khi2 = LoiNormalecum(lkhi2)
        Else
            sans_signe_r = -lkhi2
            khi2 = 1 - LoiNormalecum(sans_signe_r)
        End If
    End Function
    Function gamma(ByVal n As Double) As Double
        ' n plus grand ou égale a 1
        Dim u As Double, i As Integer, terme As Double, M As Integer, rslt As Double
        M = 300000
        rslt = 0
        Randomize()
        i = 1
        ' Averages (−ln U)^(n−1) over 300000 uniform draws; −ln U is exponential with mean 1, so
        ' this mean estimates Γ(n), and n=1 gives exactly 1.
        Do While i <= M
            u = Rnd()
            terme = Math.Log(u)
            terme = Math.Pow(-terme, n - 1)
            rslt = rslt + terme
            i = i + 1
        Loop
        gamma = rslt / M
    End Function
    Function LoiNormalecum(ByRef u As Double) As Double
        Dim t As Double
        ' Polynomial tail approximation meant for u ≥ 0, returning the lower cumulative
        ' probability.
        t = 1 / (1 + 0.2316419 * u)
        LoiNormalecum = 1 / Math.Sqrt(2 * pi()) * Math.Exp(-0.5 * u ^ 2)
        LoiNormalecum = 1 - LoiNormalecum * (0.31938153 * t - 0.356563782 * t ^ 2 + 1.781477937 * t ^ 3 - 1.821255978 * t ^ 4 + 1.330274429 * t ^ 5)
    End Function

    Function loinormale_inverse(ByRef p As Double) As Double
        Dim precision As Double, g As Double, Borne_Sup As Double, Borne_Inf As Double, prob As Double
        Dim X As Double, test As Boolean, i As Integer

        precision = 0.0001
        g = 1
        Borne_Sup = 10
        Borne_Inf = 0
        test = False
        i = 0

        ' Searches only the upper half: p=0.3 is folded to 0.7, X converges near 0.524, and the
        ' sign is restored at the end to give −0.524.
        If p > 0.5 Then
            prob = p
        Else
            prob = 1 - p
        End If

        Do
            X = (Borne_Sup + Borne_Inf) / 2
            g = prob - LoiNormalecum(X)
            If Math.Abs(g) < precision Then
                test = True
            End If
            ' When the CDF at the midpoint exceeds the target, the root lies below it, so the
            ' upper bound moves to the midpoint; the loop ends at 1e-4 accuracy or after 1000
            ' halvings.
            If g < 0 Then
                Borne_Sup = Borne_Inf + (Borne_Sup - Borne_Inf) / 2
            Else
                Borne_Inf = Borne_Inf + (Borne_Sup - Borne_Inf) / 2
            End If
            i = i + 1
        Loop Until test = True Or i > 1000

        If p > 0.5 Then
            loinormale_inverse = X
        Else
            loinormale_inverse = -X
        End If
    End Function

    ''' <summary>
    ''' Returns the upper-tail probability P(T &gt; t) for n degrees of freedom from a closed series
    ''' in θ = atan(t/√n); n=1 is handled directly as the Cauchy case.
    ''' </summary>
    Function Student(ByVal t As Double, ByVal n As Integer) As Double
        Dim somme As Double, numerateur As Double, denominateur As Double, i As Double, r1 As Boolean, commun As Double, res As Double
        commun = Math.Atan(t / Math.Sqrt(n))
        If n = 1 Then
            res = 1 - (0.5 + (1 / pi()) * Math.Atan(t))
            Student = res
            Exit Function
        End If


        ' Parity test: for n=4, Int(2.5)=2 equals 4/2=2; for n=5, Int(3)=3 differs from 2.5.
        If Int((n + 1) / 2) = n / 2 Then
            r1 = True ' si n est paire
        Else
            r1 = False ' si n est impaire

        End If


        If r1 Then
            somme = 1
            numerateur = 1
            denominateur = 1
            For i = 1 To n - 2 Step 2
                numerateur = numerateur * i
                denominateur = denominateur * (i + 1)
                somme = somme + numerateur / denominateur * puiss(Math.Cos(commun), i + 1)
            Next i
            res = (1 - somme * Math.Sin(commun)) / 2
        Else

            somme = Math.Cos(commun)
            numerateur = 1
            denominateur = 1
            For i = 2 To n - 3 Step 2
                numerateur = numerateur * i
                denominateur = denominateur * (i + 1)
                somme = somme + numerateur / denominateur * puiss(Math.Cos(commun), i + 1)
            Next i

            ' For n=3 the loop does not run, so somme=cos θ and the result is (1 − (sin θ·cos θ +
            ' θ)·2/π)/2.
            res = (1 - (somme * Math.Sin(commun) + commun) * (2 / pi())) / 2

        End If
        Student = res
    End Function
    Function arrondi(ByVal x As Double) As Integer
        'fonction qui arrondi un réel
        ' x positif
        Dim xp, entier As Double
        Dim resultat As Integer
        xp = x - Int(x)
        entier = Int(x)
        resultat = entier
        ' Halves round down: 2.5 gives 2, while 2.6 gives 3.
        If xp > 0.5 Then resultat = entier + 1
        arrondi = resultat
    End Function

    Sub stat_des(ByRef V As Double(), ByRef moy As Double, ByRef sigma As Double, ByRef Maxi As Double, ByRef mini As Double)
        Dim n As Short, S1 As Double, S2 As Double, i As Short
        ' UBound gives the last index, so the array holds n+1 values.
        n = UBound(V)
        Maxi = V(0)
        mini = V(0)
        S1 = V(0)
        S2 = V(0) ^ 2
        For i = 1 To n
            S1 = S1 + V(i)
            S2 = S2 + V(i) ^ 2
            Maxi = Max(Maxi, V(i))
            mini = Min(mini, V(i))
        Next i
        moy = S1 / (n + 1)
        ' The numerator expands to Σ(v−moy)², and dividing by n, the count minus one, gives the
        ' sample standard deviation.
        sigma = Math.Sqrt((S2 + (n + 1) * moy ^ 2 - 2 * moy * S1) / n)
    End Sub

End Module
