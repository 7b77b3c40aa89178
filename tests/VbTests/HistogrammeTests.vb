Imports Xunit
Imports System.Reflection
Imports histo_inertiel

' The Histogramme control (003_histoinertiel) hosted in a form.

Public Class HistogrammeTests

    ' Hosts the control in a shown form, so that Load fills don with init()'s data.
    Private Shared Function Hote() As Histogramme
        Dim h As New Histogramme With {.Size = New Size(400, 300)}
        Dim f As New Form With {.ShowInTaskbar = False}
        f.Controls.Add(h)
        f.Show()
        Application.DoEvents()
        Return h
    End Function

    Private Shared Function Champ(h As Histogramme, nom As String) As Object
        Return GetType(Histogramme).GetField(nom, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(h)
    End Function

    ' Renders the control's picture box and returns, per column, the highest green pixel above the
    ' axis (-1: none).
    Private Shared Function Courbe(h As Histogramme) As Integer()
        Dim bmp As New Bitmap(h.Width, h.Height)
        Dim histo As PictureBox = GetType(Histogramme).GetProperty("Histo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(h)
        histo.DrawToBitmap(bmp, New Rectangle(0, 0, h.Width, h.Height))
        Dim haut(h.Width - 1) As Integer
        For x = 0 To h.Width - 1
            haut(x) = -1
            For y = 0 To h.Height - 52
                If bmp.GetPixel(x, y).ToArgb() = Color.Green.ToArgb() Then haut(x) = y : Exit For
            Next
        Next
        Return haut
    End Function

    <Fact>
    Public Sub Load_puis_statistique_descriptive_donnent_les_classes_documentees()
        Dim h = Hote()
        Dim sd As Histogramme.SD = Champ(h, "SD1")
        Assert.Equal(19, sd.nb_valeur)
        Assert.Equal(0.5, sd.définition)
        Assert.Equal(3.5, sd.Largeur, 9)
        ' Width from Sqrt(19) -> 4 classes; a fifth reaches the maximum 15. Counts: 12, 5, 1, 0, 1.
        Assert.Equal({12, 5, 1, 0, 1}, sd.His.Take(sd.nb_classe).Select(Function(c) c.Nb))
        Assert.Equal(79 / 19, sd.Moy, 9)
        ' Equal values: one class holding them all; subgroups of 2 give Sigi from their variances.
        h.don.Tableau = {5, 5, 5, 5}
        h.don.à = 3
        h.don.IMax = 1
        h.statistique_descriptive()
        sd = Champ(h, "SD1")
        Assert.Equal(1, sd.nb_classe)
        Assert.Equal(4, sd.His(0).Nb)
        Assert.Equal(0.001, sd.sig, 12)
        h.don.Tableau = {1, 3, 2, 2}
        h.don.Taille_des_echantillons = 2
        h.statistique_descriptive()
        sd = Champ(h, "SD1")
        Assert.Equal(Math.Sqrt(0.5), sd.Sigi, 9)
        ' An incomplete last subgroup is left out, and nothing past à is read.
        h.don.Tableau = {1, 3, 2, 2, 9}
        h.don.à = 2
        h.statistique_descriptive()
        sd = Champ(h, "SD1")
        Assert.Equal(1, sd.Sigi, 9)
    End Sub

    <Fact>
    Public Sub Chaque_type_distrib_dessine_sa_courbe()
        Dim h = Hote()
        Dim vues As New List(Of String)
        For t = Histogramme.type_distrib.normale To Histogramme.type_distrib.gamma2
            h.don.type_de_distrib = t
            h.statistique_descriptive()
            Dim haut = Courbe(h)
            Assert.True(haut.Count(Function(y) y >= 0) > 200, t.ToString())
            vues.Add(String.Join(",", haut))
        Next
        ' Each type draws its own fitted curve.
        Assert.Equal(6, vues.Distinct().Count())
    End Sub

    <Fact>
    Public Sub Weibull3_decalage_reste_sous_le_minimum()
        Dim h = Hote()
        h.don.Tableau = {101, 101, 102, 103, 104, 105, 102, 106, 108, 103, 102, 105, 106, 102, 101, 104, 105.5, 103.5, 115}
        h.don.type_de_distrib = Histogramme.type_distrib.Weibull2
        h.statistique_descriptive()
        Dim debut2 = Array.FindIndex(Courbe(h), Function(y) y >= 0)
        h.don.type_de_distrib = Histogramme.type_distrib.Weibull3
        h.statistique_descriptive()
        ' The shifted curve rises from the axis after the unshifted one but not after the minimum
        ' 101; a shift reaching it would make the fit fail and draw no curve.
        Dim debut3 = Array.FindIndex(Courbe(h), Function(y) y >= 0)
        Dim xMin = 30 + (101 - CDbl(Champ(h, "mini"))) * CDbl(Champ(h, "pixel"))
        Assert.InRange(debut3, debut2 + 1, xMin)
    End Sub
End Class
