''' <summary>
''' Etape 3 : une caractéristique de la pièce choixPièce est échangée entre les deux produits
''' retenus, qui sont mesurés à nouveau. La caractéristique retenue devient Choixcote.
''' </summary>
Public Class S1_Niveau2
    Dim A, B As Short ' les deux produits retenus
    Dim pièce As Short ' la pièce dont les caractéristiques sont présentées

    Private Sub S1_Niveau2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Short
        pièce = choixPièce
        For i = 1 To Nb_compresseurs
            If ValidPro(i) Then
                If A = 0 Then A = i Else B = i
            End If
        Next
        produitA.Text = "Produit n° " & A & " : " & Format(Bruit(A), "0.0") & " dB"
        produitB.Text = "Produit n° " & B & " : " & Format(Bruit(B), "0.0") & " dB"
        GridView1.Columns(1).HeaderText = "Produit " & A & " (dB)"
        GridView1.Columns(2).HeaderText = "Produit " & B & " (dB)"
        Label1.Text = "Etape 3 - Inversion des caractéristiques de la pièce " & Format(pièce, "00")
        Combo1.Items.Clear()
        For i = 1 To Nb_cotes(pièce)
            Combo1.Items.Add("caractéristique " & Format(i, "00"))
        Next
        Combo1.SelectedIndex = 0
        ' En démonstration, un seul échange : ensuite le choix reste bloqué.
        If Demo And Not Niveau2OK Then
            Combo1.Enabled = False
            echange.Enabled = False
        End If
    End Sub

    Private Sub echange_Click(sender As Object, e As EventArgs) Handles echange.Click
        Dim cote As Short = Combo1.SelectedIndex + 1
        ' Chaque produit reçoit la caractéristique de l'autre ; la mesure a la dispersion de l'étape 1.
        GridView1.Rows.Add(Combo1.Text,
                           Format(bruit_produit(A, B, pièce, cote) + math_stat.Math_stat.gauss(1.1), "0.0"),
                           Format(bruit_produit(B, A, pièce, cote) + math_stat.Math_stat.gauss(1.1), "0.0"))
        If Demo Then
            Combo1.Enabled = False
            echange.Enabled = False
            Niveau2OK = False
        End If
    End Sub

    Private Sub suite_Click(sender As Object, e As EventArgs) Handles suite.Click
        Choixcote = Combo1.SelectedIndex + 1
        tableau.Show()
    End Sub
End Class
