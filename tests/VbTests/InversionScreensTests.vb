Imports System.Reflection
Imports Xunit
Imports Inversion

' Les fenêtres d'inversion, le tableau, la régression, l'export, le paramétrage,
' la mise en situation et l'à-propos (007_Inversion).
' Elles partagent l'état de MODULE11 avec les autres tests d'Inversion : même collection, pas de parallélisme.
<Collection("Inversion")>
Public Class InversionScreensTests
    ''' <summary>
    ''' My.Forms default instances, shared by every test in the collection. Reading a property after
    ''' its form was disposed creates a new instance, so each test disposes the windows it opened
    ''' and the next test starts with fresh ones.
    ''' </summary>
    Private Shared ReadOnly Fenêtres As Global.Inversion.My.MyProject.MyForms = Global.Inversion.My.MyProject.Forms ' instances par défaut

    ' Pièce ou cote tirée en secret par Init() comme cause du bruit.
    Private Shared Function Cause(nom As String) As Short
        ' The private static Short array is read by reflection and its element 1 is returned. The
        ' array's upper bound follows the complexity (it is 2 once complex is 2, as the
        ' Paramétrage test shows), so at complex = 1 index 1 holds the single cause.
        Return CType(GetType(MODULE11).GetField(nom, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Short())(1)
    End Function

    ' Echange la ligne i de la liste et rend l'écart de chaque produit à son bruit d'avant l'échange.
    Private Shared Function Echange(combo As ComboBox, bouton As Button, grille As DataGridView, i As Integer, a As Integer, b As Integer) As Double()
        ' Choosing the line and then clicking the exchange button adds one row to the grid. That
        ' last row holds the two products' noises after the swap: column 1 for a, column 2 for b.
        combo.SelectedIndex = i
        bouton.PerformClick()
        Dim ligne = grille.Rows(grille.RowCount - 1)
        Return {Math.Abs(CDbl(ligne.Cells(1).Value) - Bruit(a)), Math.Abs(CDbl(ligne.Cells(2).Value) - Bruit(b))}
    End Function

    <Fact>
    Sub Echanger_la_pièce_puis_la_caractéristique_cause_déplace_le_bruit_et_pas_une_autre()
        complex = 1
        Init()
        Dim p = Cause("cause_pièce"), c = Cause("cause_cote")
        ' Les deux produits extrêmes sur la cote cause.
        Dim ordre = Enumerable.Range(1, Nb_compresseurs).OrderBy(Function(k) tab_cote(p, c, k)).ToArray()
        ' a is the smaller product number, matching the order Echange reads: cell 1 for a, cell 2
        ' for b.
        Dim a = Math.Min(ordre(0), ordre(39)), b = Math.Max(ordre(0), ordre(39))
        ' ValidPro is indexed by product number. Exactly these two products are marked as retained
        ' for the exchange windows.
        Array.Clear(ValidPro, 0, ValidPro.Length)
        ValidPro(a) = True : ValidPro(b) = True
        ' Demo is False, so the exchange controls stay enabled after a swap.
        Demo = False : choixPièce = 1
        Dim n1 As New S_Niveau1()
        Try
            n1.Show()
            Assert.Equal(nb_pièces, n1.Combo1.Items.Count)
            Assert.All(Echange(n1.Combo1, n1.echange, n1.GridView1, If(p = 1, 1, 0), a, b), Sub(d) Assert.InRange(d, 0, 5))
            ' Swapping the cause piece must move each noise by at least 8.
            Assert.All(Echange(n1.Combo1, n1.echange, n1.GridView1, p - 1, a, b), Sub(d) Assert.InRange(d, 8, 100))
            Assert.Equal(2, n1.GridView1.RowCount) ' chaque échange reste affiché
            n1.suite.PerformClick()
            ' suite records the last line swapped, p - 1, as piece p.
            Assert.Equal(p, choixPièce)
            Dim n2 = Fenêtres.S1_Niveau2
            Assert.True(n2.Visible)
            Assert.Equal(Nb_cotes(p), n2.Combo1.Items.Count)
            ' Same rule for characteristics: line c - 1 is the cause characteristic of piece p.
            Assert.All(Echange(n2.Combo1, n2.echange, n2.GridView1, If(c = 1, 1, 0), a, b), Sub(d) Assert.InRange(d, 0, 5))
            Assert.All(Echange(n2.Combo1, n2.echange, n2.GridView1, c - 1, a, b), Sub(d) Assert.InRange(d, 8, 100))
            n2.suite.PerformClick()
            Assert.Equal(c, Choixcote)
            ' En démonstration : un échange, puis le choix se bloque, même dans une nouvelle fenêtre.
            Demo = True : Niveau1OK = True
            Using d As New S_Niveau1()
                d.Show()
                d.echange.PerformClick()
                Assert.False(d.Combo1.Enabled Or d.echange.Enabled Or Niveau1OK)
            End Using
            ' The window is new, yet the controls stay disabled: the lock lives in the shared
            ' module state, not in the form.
            Using d As New S_Niveau1()
                d.Show()
                Assert.False(d.Combo1.Enabled Or d.echange.Enabled)
            End Using
        Finally
            n1.Dispose()
            Fenêtres.S1_Niveau2.Dispose()
            Fenêtres.tableau.Dispose()
            ' Demo is put back to True whatever the outcome, so the next test does not inherit the
            ' non-demo state.
            Demo = True
        End Try
    End Sub

    <Fact>
    Sub Paramétrage_retire_et_efface_l_étape_1_Mise_en_situation_et_A_propos_se_ferment_par_OK()
        ' complex = 3 before Init, so the Paramétrage dialog opens at 3 and lowering it to 2 is
        ' observable.
        complex = 3
        Init()
        ' A copy is taken because Bruit is compared after the redraw, which may write into the
        ' same array.
        Dim e = Fenêtres.Cherche_les_extremes, avant = CType(Bruit.Clone(), Double())
        Try
            ' This imitates a finished step 1: 40 measured rows, with the first two ticked and
            ' matching ValidPro entries.
            e.GridView1.RowCount = 40 ' l'étape 1 mesurée et validée, sans la vérification de licence du chargement
            For i = 0 To 39
                e.GridView1.Item(0, i).Value = i + 1 : e.GridView1.Item(2, i).Value = "60.0" : e.GridView1.Item(3, i).Value = (i < 2)
                ValidPro(i + 1) = (i < 2)
            Next
            Nombre = 2 : e.suite.Enabled = True
            e.ParamétrageToolStripMenuItem.PerformClick()
            Dim p = Fenêtres.Paramétrage
            Assert.Equal(3D, p.complexité.Value)
            p.complexité.Value = 2
            ' tirage redraws with the new complexity: the cause arrays grow to 2 entries, the
            ' noises change, and step 1 is reset (Nombre 0, nothing validated, grid columns 0 and
            ' 2 emptied, ticks cleared).
            p.tirage.PerformClick()
            Assert.Equal(2, CInt(complex))
            Assert.Equal(2, UBound(CType(GetType(MODULE11).GetField("cause_pièce", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Short())))
            Assert.NotEqual(avant, Bruit)
            Assert.Equal(0, CInt(Nombre))
            Assert.False(e.suite.Enabled Or ValidPro.Any(Function(v) v))
            Assert.All(Enumerable.Range(0, 40), Sub(i) Assert.True(e.GridView1.Item(0, i).Value Is Nothing And e.GridView1.Item(2, i).Value Is Nothing And Not CBool(e.GridView1.Item(3, i).Value)))
            p.ok.PerformClick()
            Assert.False(p.Visible)
            e.MiseEnSituationToolStripMenuItem.PerformClick()
            Dim m = Fenêtres.Mise_en_situation
            Assert.True(m.Visible)
            Assert.StartsWith("Un bruit parasite", m.Label2.Text)
            m.ok.PerformClick()
            Assert.False(m.Visible)
            e.AProposToolStripMenuItem.PerformClick()
            Dim a = Fenêtres.a_propos
            Assert.True(a.Visible And a.aprop.Image IsNot Nothing And a.Icon IsNot Nothing)
            a.aprop.PerformClick()
            Assert.False(a.Visible)
        Finally
            e.Dispose()
            Fenêtres.Paramétrage.Dispose()
            Fenêtres.Mise_en_situation.Dispose()
            Fenêtres.a_propos.Dispose()
            ' complex goes back to 1, the value the other tests expect.
            complex = 1
        End Try
    End Sub

    <Fact>
    Sub Tableau_donne_à_regress_dess_les_caractéristiques_cochées()
        complex = 1
        Init()
        Dim f As New tableau()
        Try
            f.Show()
            ' n is the total number of characteristics over all pieces.
            Dim n = Enumerable.Range(1, nb_pièces).Sum(Function(q) Nb_cotes(q))
            ' choix item 0 is the constant, and items 1..n are the characteristics. Item i matches
            ' grid column i + 1; for example item 2 is P1 C2, shown in column 3. Row 39 is product
            ' 40.
            Assert.Equal(n + 1, f.choix.Items.Count)
            Assert.Equal(n + 2, f.GridView1.ColumnCount)
            Assert.Equal(Format(tab_cote(1, 2, 40), "0.00"), f.GridView1.Item(3, 39).Value)
            f.choix.SetItemChecked(0, False) ' sans la constante
            f.choix.SetItemChecked(2, True)
            f.choix.SetItemChecked(n, True)
            f.regression.PerformClick()
            Assert.False(reg.constante)
            Assert.Equal(2, reg.nb)
            Assert.Equal(n, UBound(tabl))
            Assert.True(tabl(2).p = 1 And tabl(2).c = 2 And tabl(n).p = nb_pièces And tabl(n).c = Nb_cotes(nb_pièces))
            ' numX is offset by one from the choix item: item 2 sets numX(3), and item n sets
            ' numX(n + 1).
            Assert.Equal({3, n + 1}, Enumerable.Range(2, n).Where(Function(i) reg.numX(i)).ToArray())
            ' regress_dess a lu ces choix : une ligne par caractéristique cochée.
            Application.DoEvents()
            Dim r = Fenêtres.regress_dess
            Assert.True(r.Visible)
            ' A header row plus one row per ticked characteristic; there is no constant row
            ' because the constant is unticked.
            Assert.Equal(3, r.Grille.RowsCount)
            Assert.Equal("P1 C2", r.Grille(1, 0).Value)
            Assert.Equal("P" & nb_pièces & " C" & Nb_cotes(nb_pièces), r.Grille(2, 0).Value)
            ' Rien de coché : pas de régression.
            f.choix.SetItemChecked(2, False)
            f.choix.SetItemChecked(n, False)
            ' Hiding first means a False Visible below proves the click did not reopen the window.
            r.Hide()
            f.regression.PerformClick()
            Assert.False(r.Visible)
        Finally
            f.Dispose()
            Fenêtres.regress_dess.Dispose()
        End Try
    End Sub

    <Fact>
    Sub Regress_dess_retrouve_une_relation_linéaire_plantée()
        ' Bruit = 2 + 0,5 P1 C1 - 3 P1 C2 (± 0,1) ; P1 C3 n'est pas retenue.
        For k = 1 To 40
            tab_cote(1, 1, k) = k
            ' (k * 7) Mod 11 cycles through 0–10, so P1 C2 is not collinear with P1 C1 = k. The
            ' alternating ±0.1 gives a small, non-zero residual.
            tab_cote(1, 2, k) = (k * 7) Mod 11
            tab_cote(1, 3, k) = k Mod 5
            Bruit(k) = 2 + 0.5 * k - 3 * ((k * 7) Mod 11) + If(k Mod 2 = 0, 0.1, -0.1)
        Next
        ' numX(i + 1) selects tabl(i). numX(2) and numX(3) pick P1 C1 and P1 C2; numX(4) (P1 C3)
        ' stays False.
        ReDim tabl(3), reg.numX(4)
        For i = 1 To 3
            tabl(i).p = 1 : tabl(i).c = i
        Next
        reg.numX(2) = True : reg.numX(3) = True
        ' nb counts the constant plus the two ticked characteristics.
        reg.constante = True : reg.nb = 3
        Dim f As New regress_dess()
        Try
            f.Show()
            Application.DoEvents()
            Dim g = f.Grille
            ' A header row, then the constant, P1 C1 and P1 C2.
            Assert.Equal(4, g.RowsCount)
            Assert.Equal({"constante", "P1 C1", "P1 C2"}, {g(1, 0).Value, g(2, 0).Value, g(3, 0).Value})
            ' Column 1 holds the coefficient, which must come back near the planted 2, 0.5 and -3.
            Assert.InRange(CDbl(g(1, 1).Value), 1.9, 2.1)
            Assert.InRange(CDbl(g(2, 1).Value), 0.49, 0.51)
            Assert.InRange(CDbl(g(3, 1).Value), -3.01, -2.99)
            Assert.Equal({"très", "très"}, {g(2, 5).Value, g(3, 5).Value})
            ' Column 3 is the t statistic. With a residual of only ±0.1 it is very large.
            Assert.InRange(CDbl(g(3, 3).Value), 100, Double.MaxValue) ' t
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub Export_écrit_entête_noms_données_et_VARIABLES_sur_le_bureau()
        complex = 1
        Init()
        ' The export is read back from this fixed name on the Desktop.
        Dim fichier = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "six_sigma.eli2")
        Dim f As New Export_Ellipse()
        Try
            f.init()
            f.Show()
            f.Grid1(2, 1).Value = True ' pièce P2 seule
            ' The button writes the file, then starts an external program. The Win32Exception
            ' thrown when that program is missing is swallowed, so the file can still be checked.
            Try
                f.Button1.PerformClick()
            Catch ex As ComponentModel.Win32Exception ' le programme d'analyse n'est pas là
            End Try
            Dim lignes = IO.File.ReadAllLines(fichier)
            Dim cotes = Enumerable.Range(1, Nb_cotes(2))
            ' 44 lines = VERSION + ENTETE + the TABLEUR header + 40 product lines + VARIABLES.
            Assert.Equal(44, lignes.Length)
            Assert.Equal("VERSION;1.1", lignes(0))
            Assert.Equal("ENTETE;;;50;5000;SR", lignes(1))
            Assert.Equal("TABLEUR;" & String.Join(";", cotes.Select(Function(j) "P2 C" & j)) & ";Bruit", lignes(2))
            For k = 1 To 40
                ' kk gives the lambda its own copy of the loop variable.
                Dim kk = k
                Assert.Equal("TABLEUR;" & String.Join(";", cotes.Select(Function(j) Format(tab_cote(2, j, kk), "0.00"))) & ";" & Format(Bruit(k), "00.0"), lignes(k + 2))
            Next
            ' VARIABLES gives the characteristic count, then one block of fields per
            ' characteristic of P2.
            Assert.Equal("VARIABLES;" & Nb_cotes(2) & String.Concat(cotes.Select(Function(j) ";nouvelle;P2 C" & j & ";-99999;20;1;1;-99999;-99999;-99999;-99999;;;rien;rien")), lignes(43))
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
