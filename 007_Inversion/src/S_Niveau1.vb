''' <summary>
''' Etape 2 : une pièce est échangée entre les deux produits retenus à l'étape 1 (ValidPro) et les
''' deux produits sont mesurés à nouveau. La pièce retenue devient choixPièce.
''' </summary>
Public Class S_Niveau1
    Dim A, B As Short ' les deux produits retenus

    Private Sub S_Niveau1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Short
        For i = 1 To Nb_compresseurs
            If ValidPro(i) Then
                If A = 0 Then A = i Else B = i
            End If
        Next
        produitA.Text = "Produit n° " & A & " : " & Format(Bruit(A), "0.0") & " dB"
        produitB.Text = "Produit n° " & B & " : " & Format(Bruit(B), "0.0") & " dB"
        GridView1.Columns(1).HeaderText = "Produit " & A & " (dB)"
        GridView1.Columns(2).HeaderText = "Produit " & B & " (dB)"
        For i = 1 To nb_pièces
            Combo1.Items.Add("pièce " & Format(i, "00"))
        Next
        Combo1.SelectedIndex = choixPièce - 1
        ' En démonstration, un seul échange : ensuite le choix reste bloqué.
        If Demo And Not Niveau1OK Then
            Combo1.Enabled = False
            echange.Enabled = False
        End If
    End Sub

    Private Sub echange_Click(sender As Object, e As EventArgs) Handles echange.Click
        Dim pièce As Short = Combo1.SelectedIndex + 1
        ' Chaque produit reçoit la pièce de l'autre ; la mesure a la dispersion de l'étape 1.
        GridView1.Rows.Add(Combo1.Text,
                           Format(bruit_produit(A, B, pièce) + math_stat.Math_stat.gauss(1.1), "0.0"),
                           Format(bruit_produit(B, A, pièce) + math_stat.Math_stat.gauss(1.1), "0.0"))
        If Demo Then
            Combo1.Enabled = False
            echange.Enabled = False
            Niveau1OK = False
        End If
    End Sub

    Private Sub suite_Click(sender As Object, e As EventArgs) Handles suite.Click
        choixPièce = Combo1.SelectedIndex + 1
        S1_Niveau2.Close() ' ouverte, elle montrerait encore l'ancienne pièce
        S1_Niveau2.Show()
    End Sub
End Class
