''' <summary>
''' Le bruit et toutes les caractéristiques P1 C1 ... des 40 produits. Les caractéristiques cochées
''' (et la constante) partent à la régression multilinéaire ; l'export ouvre Export_Ellipse.
''' </summary>
Public Class tableau
    Dim cyan As New DataGridViewCellStyle()

    Private Sub tableau_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim k, p, c, n As Short
        cyan.BackColor = Color.LightCyan
        cyan.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Colonnes : N°, bruit, puis chaque caractéristique dans l'ordre de la liste à cocher.
        GridView1.Columns.Add("Num", "N°")
        GridView1.Columns.Add("DB", "Bruit (dB)")
        choix.Items.Add("constante", True)
        For p = 1 To nb_pièces
            For c = 1 To Nb_cotes(p)
                GridView1.Columns.Add("P" & p & "C" & c, "P" & p & " C" & c)
                GridView1.Columns(GridView1.ColumnCount - 1).Width = 55
                choix.Items.Add("P" & p & " C" & c)
            Next
        Next
        GridView1.Columns(0).Width = 30
        GridView1.RowCount = Nb_compresseurs
        For k = 1 To Nb_compresseurs
            GridView1.Item(0, k - 1).Value = k
            GridView1.Item(1, k - 1).Value = Format(Bruit(k), "0.0")
            GridView1.Item(1, k - 1).Style = cyan
            n = 2
            For p = 1 To nb_pièces
                For c = 1 To Nb_cotes(p)
                    GridView1.Item(n, k - 1).Value = Format(tab_cote(p, c, k), "0.00")
                    n += 1
                Next
            Next
        Next
    End Sub

    Private Sub regression_Click(sender As Object, e As EventArgs) Handles regression.Click
        Dim p, c, i As Short
        ' tabl(i) est la caractéristique de la ligne i de la liste ; la ligne 0 est la constante.
        ReDim tabl(choix.Items.Count - 1), reg.numX(choix.Items.Count)
        For p = 1 To nb_pièces
            For c = 1 To Nb_cotes(p)
                i += 1
                tabl(i).p = p
                tabl(i).c = c
            Next
        Next
        For i = 0 To choix.Items.Count - 1
            reg.numX(i + 1) = choix.GetItemChecked(i)
        Next
        reg.constante = choix.GetItemChecked(0)
        reg.nb = choix.CheckedItems.Count
        If reg.nb = 0 Then Exit Sub
        regress_dess.Hide() ' déjà ouverte, elle se recalcule en réapparaissant
        regress_dess.Show()
    End Sub

    Private Sub export_Click(sender As Object, e As EventArgs) Handles export.Click
        Export_Ellipse.init()
        Export_Ellipse.Show()
    End Sub
End Class
