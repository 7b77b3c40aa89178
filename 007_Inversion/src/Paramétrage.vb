''' <summary>
''' La difficulté de l'exercice (complex) et un nouveau tirage des produits.
''' </summary>
Public Class Paramétrage
    Private Sub Paramétrage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        complexité.Value = complex
    End Sub

    Private Sub tirage_Click(sender As Object, e As EventArgs) Handles tirage.Click
        Dim i As Short
        complex = CShort(complexité.Value)
        Init()
        ' Les mesures et les choix de l'étape 1 ne valent plus pour le nouveau lot.
        Nombre = 0
        For i = 1 To Nb_compresseurs
            ValidPro(i) = False
            Cherche_les_extremes.GridView1.Item(0, i - 1).Value = Nothing
            Cherche_les_extremes.GridView1.Item(2, i - 1).Value = Nothing
            Cherche_les_extremes.GridView1.Item(3, i - 1).Value = False
            Cherche_les_extremes.GridView1.Item(3, i - 1).Style = Nothing
        Next
        Cherche_les_extremes.suite.Enabled = False
    End Sub

    Private Sub ok_Click(sender As Object, e As EventArgs) Handles ok.Click
        Me.Close()
    End Sub
End Class
