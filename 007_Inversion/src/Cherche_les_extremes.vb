''' <summary>
''' Form that lists up to Nb_compresseurs products in a grid and simulates a measurement for each
''' one. The user ticks rows, and validation records the choices in ValidPro and counts them in
''' Nombre. The follow-on analysis forms open only when exactly two products were validated. On load
''' the form sets the data paths, runs the licence check, sets the title, shows an icon in every
''' product row, calls Init and opens the installation window.
''' </summary>
Public Class Cherche_les_extremes
    Dim ok As Boolean
    ''' <summary>
    ''' These three styles are shared by many cells, so changing one of them recolours every cell
    ''' that uses it.
    ''' </summary>
    Dim blanche, cyan, green As New DataGridViewCellStyle()
    Dim compress As Image
    Private Sub Cherche_les_extremes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' AppPath(True) ends with the separator, so the file name can be appended directly; the
        ' image must sit beside the executable.
        compress = System.Drawing.Image.FromFile(AppPath(True) & "comp_icone.gif")

        cyan.BackColor = Color.LightCyan
        cyan.Alignment = DataGridViewContentAlignment.MiddleCenter
        blanche.BackColor = Color.WhiteSmoke
        blanche.Alignment = DataGridViewContentAlignment.MiddleCenter
        green.BackColor = Color.Green
        green.Alignment = DataGridViewContentAlignment.MiddleCenter
        ok = False
        GridView1.RowHeadersVisible = False
        GridView1.BackgroundColor = Me.BackColor
        GridView1.BorderStyle = BorderStyle.None
        GridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The grid has a fixed 40 rows, and the loops below index rows up to Nb_compresseurs - 1,
        ' so Nb_compresseurs must not exceed 40.
        GridView1.RowCount = 40

        Dim i As Short

        MODULE11.projet.path_installation = Application.StartupPath
        Dim app_data As String
        app_data = Application.UserAppDataPath
        Dim pos As Integer
        ' InStr is 1-based: if "\BRIRENEX" starts at position 27, Remove(27) keeps 27 characters,
        ' up to and including that backslash. If the text is absent, pos is 0 and the whole path
        ' is dropped.
        pos = InStr(app_data, "\BRIRENEX")
        app_data = app_data.Remove(pos)
        ' No separator is added here because Remove kept the backslash before the folder name.
        app_data += "BRIRENEX SUITE SIX SIGMA"
        MODULE11.projet.path_data = app_data

        Class_protect.testlicence()
        Niveau1OK = True
        Niveau2OK = True
        CorrélationOK = True
        If Demo = True Then
            Me.Text = "BRIRENEX : Résolution de problèmes par l'inversion  - Version Démonstration "
        Else
            Me.Text = "BRIRENEX : Résolution de problèmes par l'inversion  - " & NomClient
        End If

        Nombre = 0
        ' ValidPro is indexed from 1 to match product numbers, while grid rows start at 0.
        For i = 1 To Nb_compresseurs
            ValidPro(i) = 0
            Me.GridView1.Item(1, i - 1).Value = compress
        Next

        choixPièce = 1
        complex = 1
        Init()
        Fen_installation.Show()

    End Sub
    ''' <summary>
    ''' For an executable at C:\App\prog.exe, True gives "C:\App\" and False gives "C:\App".
    ''' </summary>
    Function AppPath(ByVal EndWithBackSlach As Boolean) As String

        Dim ExePath As String = System.Windows.Forms.Application.ExecutablePath

        If EndWithBackSlach = True Then
            Return ExePath.Substring(0, ExePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        Else
            Return ExePath.Substring(0, ExePath.LastIndexOf(IO.Path.DirectorySeparatorChar))
        End If
    End Function
    Private Sub Mesure_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Mesure.Click
        Dim i As Short
        For i = 0 To Nb_compresseurs - 1
            ' Column 0 holds the 1-based product number that valider_Click later reads back as the
            ' ValidPro index.
            Me.GridView1.Item(0, i).Value = i + 1
            Me.GridView1.Item(0, i).Style = blanche
            ' The shown value is the product's Bruit entry plus the result of gauss(1.1), rounded
            ' to one decimal for display.
            Me.GridView1.Item(2, i).Value = Format(Bruit(i + 1) + math_stat.Math_stat.gauss(1.1), "0.0")
            Me.GridView1.Item(2, i).Style = cyan
        Next
        ok = True
    End Sub

    Private Sub valider_Click(ByVal sender As Object, ByVal e As EventArgs) Handles valider.Click
        Nombre = 0
        Dim i As Short
        Dim j As Short
        Dim val As Boolean
        For i = 1 To Nb_compresseurs
            ' An unticked cell whose Value is Nothing converts to False.
            val = Me.GridView1.Item(3, i - 1).Value
            ' Column 0 is filled only by Mesure_Click; before a measurement it is empty and the
            ' row number is the product's.
            j = If(Me.GridView1.Item(0, i - 1).Value, i)
            ValidPro(j) = val
            If val = True Then
                Nombre = Nombre + 1
                Me.GridView1.Item(3, i - 1).Style = green
            Else
                Me.GridView1.Item(3, i - 1).Style = blanche
            End If
        Next
        ' Only exactly two ticks enable the next step; one tick or three ticks both leave it
        ' disabled.
        If Nombre = 2 Then
            suite.Enabled = True
        Else
            suite.Enabled = False
        End If
        ' Moves the current cell back to the top-left cell after each validation.
        Me.GridView1.CurrentCell = Me.GridView1.Item(0, 0)
    End Sub

    Private Sub suite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles suite.Click
        ' Nombre holds the count from the last validation, not the current ticks, so ticking rows
        ' without validating does not change this test.
        Dim niveau As New S_Niveau1()
        If Nombre = 2 Then
            niveau.Show()
        Else
            ' The instance created above was never shown, and it is closed at once.
            niveau.Close()
        End If
    End Sub

    Private Sub ParamétrageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParamétrageToolStripMenuItem.Click
        Paramétrage.Show()
    End Sub

    Private Sub AProposToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AProposToolStripMenuItem.Click
        a_propos.Show()
    End Sub

    Private Sub MiseEnSituationToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles MiseEnSituationToolStripMenuItem.Click
        Mise_en_situation.Show()
    End Sub

    Private Sub InversionNiveau1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InversionNiveau1ToolStripMenuItem.Click
        Dim niveau As New S_Niveau1()
        If Nombre = 2 Then
            niveau.Show()
        Else
            niveau.Close()
        End If

    End Sub

    Private Sub InversionNiveau2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InversionNiveau2ToolStripMenuItem.Click
        If Nombre = 2 Then
            ' This uses the form's default instance, so repeated clicks show the same window
            ' rather than new ones.
            S1_Niveau2.Show()
        Else
            S1_Niveau2.Close()
        End If
    End Sub

    Private Sub TableauDesCaractéristiquesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TableauDesCaractéristiquesToolStripMenuItem.Click
        ' The table and correlation forms open only after a validation that selected exactly two
        ' products.
        If Nombre = 2 Then
            tableau.Show()
        End If
    End Sub

    Private Sub CorrélationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CorrélationToolStripMenuItem.Click
        If Nombre = 2 Then
            Correlation.Show()
        End If
    End Sub

    Private Sub LicenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LicenceToolStripMenuItem.Click
        ' Reopens the same installation window that Load shows at start-up.
        Fen_installation.Show()
    End Sub
End Class
