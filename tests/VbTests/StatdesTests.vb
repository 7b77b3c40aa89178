Imports System.Reflection
Imports Xunit
Imports statdes

' stat_descriptive, Matrice_Lib and statistique (005_statdes).
Public Class StatdesTests

    ' Fills a form as a calling program does and returns its SD1.
    Private Shared Function calcule(f As stat_descriptive, v() As Double, de As Integer, a As Integer, Optional taille As Integer = 1) As stat_descriptive.SD
        f.statistique_descriptive("titre", "X", v, stat_descriptive.TCote.cible, 9.9, 10.1, de, a, taille, 0, "", "", "")
        Return f.GetType().GetField("SD1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    <Fact>
    Public Sub statistique_descriptive()
        Using f As New stat_descriptive
            ' de and a are inclusive: 10, 12, 11 inside other values.
            Dim sd = calcule(f, {99, 10, 12, 11, 99}, 1, 3)
            Assert.Equal("titre", f.Text)
            Assert.Equal(3, sd.nb_valeur)
            Assert.Equal(11, sd.Moy, 9)
            Assert.Equal(Math.Sqrt(2 / 3), sd.sig, 9)
            Assert.Equal(1.5 / 1.128, sd.Sigi, 9)
            Assert.Equal({10.0, 12}, {sd.Min, sd.Max})
            ' Groups {1,3} and {2,4}: Sigi from the within-group variances; quartiles at (n+1)/4.
            sd = calcule(f, {1, 3, 2, 4}, 0, 3, 2)
            Assert.Equal(1, sd.Sigi, 9)
            Assert.Equal({1.25, 2.5, 3.75}, {sd.Q1, sd.Q2, sd.Q3})
            ' Equal gaps: définition is the gap and every value is counted.
            Assert.Equal(1, sd.définition)
            Assert.Equal(4, sd.His.Sum(Function(h) h.Nb))
            ' An incomplete last group is left out, and nothing past a is read.
            Assert.Equal(1, calcule(f, {1, 3, 2, 100}, 0, 2, 2).Sigi, 9)
            ' Gaps 0.02 and 0.03 give the resolution 0.01; classes of two steps hold every value.
            sd = calcule(f, {10.0, 10.02, 10.05, 10.05}, 0, 3)
            Assert.Equal(0.01, sd.définition, 9)
            Assert.Equal(0.02, sd.Largeur, 9)
            Assert.Equal(3, sd.nb_classe)
            Assert.Equal({10.005, 10.025, 10.045}, sd.His.Take(3).Select(Function(h) Math.Round(h.Milieu, 9)))
            Assert.Equal({1, 1, 2}, sd.His.Take(3).Select(Function(h) h.Nb))
            ' A 0.01 grid over fewer than 15 steps: définition 0.01 despite rounding noise, no value lost.
            sd = calcule(f, {10.01, 9.98, 10.0, 10.03, 9.99, 10.02, 10.0, 10.05, 9.97, 10.01}, 0, 9)
            Assert.Equal(0.01, sd.définition, 9)
            Assert.Equal(10, sd.His.Sum(Function(h) h.Nb))
            ' Fewer than four values: quartiles on the sorted values, classes filled.
            sd = calcule(f, {10.0, 10.02, 10.01}, 0, 2)
            Assert.Equal({10.0, 10.01, 10.02}, {sd.Q1, sd.Q2, sd.Q3})
            Assert.Equal(3, sd.His.Sum(Function(h) h.Nb))
            ' All values equal: one class holding them all.
            sd = calcule(f, {10.0, 10, 10, 10, 10}, 0, 4)
            Assert.Equal(1, sd.nb_classe)
            Assert.Equal(10, sd.His(0).Milieu)
            Assert.Equal(5, sd.His(0).Nb)
        End Using
    End Sub

    <Fact>
    Public Sub histogramme_boite_et_résultats_dessinés()
        Dim v = Enumerable.Range(0, 40).Select(Function(i) 10 + Math.Round(statistique.loinormale_inverse((i + 0.5) / 40) * 0.02, 2)).ToArray()
        Using f As New stat_descriptive
            Dim sd = calcule(f, v, 0, 39)
            Assert.Equal(10, sd.Moy, 9)
            For Each c As Control In {f.Histo, f.Moustache, f.résultat}
                Using b As New Bitmap(c.Width, c.Height)
                    c.DrawToBitmap(b, New Rectangle(0, 0, c.Width, c.Height))
                    Dim verts = 0
                    For x = 0 To b.Width - 1
                        For y = 0 To b.Height - 1
                            Dim p = b.GetPixel(x, y)
                            If p.G > 100 And p.R < 60 And p.B < 60 Then verts += 1
                        Next
                    Next
                    ' The histogram ends with the curve and the dash-dotted mean line (x = 150), the
                    ' panel with its green figures; the box plot draws no green.
                    If c Is f.Histo Then Assert.True(Enumerable.Range(50, 200).Count(Function(y) Enumerable.Range(147, 6).Any(Function(x) b.GetPixel(x, y).G > 100 And b.GetPixel(x, y).R < 60)) > 60)
                    If c Is f.Moustache Then Assert.Equal(0, verts) Else Assert.True(verts > 200)
                    If c Is f.Moustache Then Assert.Equal(Color.Red.ToArgb, b.GetPixel(150, 50).ToArgb)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub inverse_déterminant_produit_et_transposée()
        Dim a(,) As Double = {{2, 0, 1}, {1, 3, 2}, {1, 1, 2}}
        Dim inverse(,) As Double = {{4, 1, -3}, {0, 3, -3}, {-2, -2, 6}}
        Dim i = Matrice_Lib.Inv(a)
        For Each k In Enumerable.Range(0, 9)
            Assert.Equal(inverse(k \ 3, k Mod 3) / 6, i(k \ 3, k Mod 3), 9)
        Next
        Assert.Equal(6, Matrice_Lib.Det(a), 9)
        Assert.Equal(6, Matrice_Lib.Det(a, 2), 9)
        ' A row swap flips the sign.
        Dim p(,) As Double = {{0, 1}, {1, 0}}
        Assert.Equal(-1, Matrice_Lib.Det(p), 9)
        Assert.Equal(-1, Matrice_Lib.Det(p, 2), 9)
        ' Singular: zero determinant, and Inv returns the matrix itself.
        Dim s(,) As Double = {{1, 2, 3}, {4, 5, 6}, {7, 8, 9}}
        Assert.Equal(0, Matrice_Lib.Det(s))
        Assert.Equal(0, Matrice_Lib.Det(s, 2), 9)
        Assert.Same(s, Matrice_Lib.Inv(s))
        ' (2x3)(3x4) is 2x4; sizes that don't fit return the first matrix.
        Dim m23(1, 2), m34(2, 3) As Double
        Dim r = Matrice_Lib.MatMult(m23, m34)
        Assert.Equal({1, 3}, {UBound(r, 1), UBound(r, 2)})
        Assert.Same(m34, Matrice_Lib.MatMult(m34, m23))
        Dim t = Matrice_Lib.Trans({{1.0, 2, 3}, {4, 5, 6}})
        Assert.Equal({2, 1}, {UBound(t, 1), UBound(t, 2)})
        Assert.Equal(6, t(2, 1))
    End Sub

    <Fact>
    Public Sub lois_tirages_et_stat_des_du_module_statistique()
        Assert.Equal(0.975, statistique.LoiNormalecum(1.96), 4)
        Assert.Equal(0.5, statistique.LoiNormalecum(0), 6)
        ' P(F < f) on both sides of the median: F(5, 10) at 0.1 and at 2.5.
        Assert.InRange(statistique.LoiF(0.1, 5, 10), 0.005, 0.015)
        Assert.InRange(statistique.LoiF(2.5, 5, 10), 0.89, 0.91)
        ' Successive draws are independent, not repeated.
        Assert.Equal(1000, Enumerable.Range(0, 1000).Select(Function(k) statistique.gauss(1)).Distinct().Count())
        ' Student gives P(T > t): odd, even and one degree of freedom.
        Assert.Equal(0.025, statistique.Student(3.182, 3), 4)
        Assert.Equal(0.025, statistique.Student(2.228, 10), 4)
        Assert.Equal(0.5 - 1 / Math.Sqrt(12), statistique.Student(1, 2), 9)
        Assert.Equal(0.25, statistique.Student(1, 1), 9)
        Dim moy, sigma, maxi, mini As Double
        statistique.stat_des({1.0, 3}, moy, sigma, maxi, mini)
        Assert.Equal(2, moy)
        Assert.Equal(Math.Sqrt(2), sigma, 9)
        statistique.stat_des({2.0, 5, 1}, moy, sigma, maxi, mini)
        Assert.Equal({5.0, 1}, {maxi, mini})
    End Sub

End Class
