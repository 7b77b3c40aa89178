Imports Xunit
Imports Inversion

' Init, le démarrage, la mesure, la validation, la corrélation et la fenêtre de licence : Inversion (007_Inversion). Les fenêtres partagent l'état de MODULE11 : ces tests ne tournent pas en parallèle.
<Collection("Inversion")>
Public Class InversionTests

    Private Shared Function Corrélation(x() As Double, y() As Double) As Double
        Dim mx = x.Average, my = y.Average
        Return x.Zip(y, Function(a, b) (a - mx) * (b - my)).Sum / Math.Sqrt(x.Sum(Function(a) (a - mx) ^ 2) * y.Sum(Function(b) (b - my) ^ 2))
    End Function

    ' Clic sur un bouton de fenêtre non affichée (l'afficher lancerait la vérification de licence).
    Private Shared Sub Clic(b As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
    End Sub

    <Fact>
    Sub Init_tire_un_lot_dont_le_bruit_suit_sa_seule_cote_cause()
        complex = 1
        Init()
        Dim y = Enumerable.Range(1, Nb_compresseurs).Select(Function(k) Bruit(k)).ToArray()
        Assert.Equal(40, y.Length)
        Assert.InRange(nb_pièces, 1, 10)
        Dim fortes As Integer = 0
        For p = 1 To nb_pièces
            Assert.InRange(Nb_cotes(p), 1, max_cotes)
            For c = 1 To Nb_cotes(p)
                Dim pc = p, cc = c
                Dim x = Enumerable.Range(1, Nb_compresseurs).Select(Function(k) tab_cote(pc, cc, k)).ToArray()
                Assert.True(x.Min > 0 AndAlso x.Max > x.Min)
                If Math.Abs(Corrélation(x, y)) > 0.8 Then fortes += 1
            Next
        Next
        Assert.Equal(1, fortes)
    End Sub

    <Fact>
    Sub Mesure_remplit_40_lignes_et_Valider_veut_exactement_deux_produits()
        complex = 1
        Init()
        Using f As New Cherche_les_extremes()
            f.GridView1.RowCount = 40 ' comme au chargement, sans la vérification de licence
            ' Cochés avant toute mesure : la ligne donne le produit retenu.
            Array.Clear(ValidPro, 0, ValidPro.Length)
            f.GridView1.Item(3, 4).Value = True : f.GridView1.Item(3, 9).Value = True
            Clic(f.valider)
            Assert.True(f.suite.Enabled And ValidPro(5) And ValidPro(10) And Not ValidPro(0))
            Clic(f.Mesure)
            For i = 0 To 39
                Assert.Equal(i + 1, CInt(f.GridView1.Item(0, i).Value))
                Assert.InRange(CDbl(f.GridView1.Item(2, i).Value), Bruit(i + 1) - 6, Bruit(i + 1) + 6)
            Next
            For Each cochés In {({3, 17}), ({3}), ({3, 17, 30})}
                For i = 0 To 39
                    f.GridView1.Item(3, i).Value = cochés.Contains(i + 1)
                Next
                Clic(f.valider)
                Assert.Equal(cochés.Length = 2, f.suite.Enabled)
                Assert.Equal(cochés.Length, CInt(Nombre))
                Assert.True(ValidPro(3) And Not ValidPro(4))
            Next
        End Using
    End Sub

    <Fact>
    Sub Correlation_retrouve_une_droite_plantee_et_se_verrouille_en_demo()
        nb_pièces = 2 : Nb_cotes(1) = 2 : Nb_cotes(2) = 2
        For n = 1 To 40
            tab_cote(2, 1, n) = n
            Bruit(n) = 3 * n + If(n Mod 2 = 0, 0.5, -0.5) ' Bruit = 3 * C1 de la pièce 2, constante nulle
        Next
        Demo = True : CorrélationOK = True : choixPièce = 1
        Dim f As New Correlation()
        Try
            f.Show()
            Assert.True(f.Combo1.Enabled And f.choixP1.Enabled)
            f.Combo1.SelectedIndex = 1
            Assert.Equal(2, CInt(choixPièce))
            Assert.False(f.Combo1.Enabled Or f.choixP1.Enabled)
            Assert.False(CorrélationOK)
            Dim w = f.Image.Width, h = f.Image.Height
            Using bmp As New Bitmap(w, h)
                f.Image.DrawToBitmap(bmp, New Rectangle(0, 0, w, h))
                Dim rouge = Function(x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer) _
                    Enumerable.Range(x0, x1 - x0).Any(Function(x) Enumerable.Range(y0, y1 - y0).Any(
                        Function(y) bmp.GetPixel(x, y).R > 200 AndAlso bmp.GetPixel(x, y).G < 80))
                ' Droite ajustée : au milieu (C1 = 20,5) elle passe à Bruit = 61,5 (axes de 50 à w - 70 et de h - 70 à 150).
                Dim xm = CInt(50 + 19.5 * (w - 120) / 39), ym = CInt(h - 70 - (61.5 - 2.5) * (h - 220) / 118)
                Assert.True(rouge(xm - 1, ym - 3, xm + 2, ym + 4))
                ' p du coefficient : "Très" en rouge ; p de la constante : "NON" en noir.
                Assert.True(rouge(360, 92, 400, 108))
                Assert.False(rouge(360, 72, 400, 88))
            End Using
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Le chargement lit comp_icone.gif à côté de l'exécutable (Application.ExecutablePath, argv[0] sous Mono) :
    ' le temps du test, argv[0] est Inversion.exe copié dans le dossier des tests au lieu de testhost.
    <Runtime.InteropServices.DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv() As String) As Integer
    End Function

    <Fact>
    Sub Démarrage_sans_licence_reste_en_démonstration_avec_la_fenêtre_de_licence()
        Dim fenêtres = Global.Inversion.My.MyProject.Forms
        Dim avant = CFRCompliance.LoggedWatcher.Instance.GetLicenceSettings()
        Demo = True
        Dim fermée As Boolean = False ' askLicence, modale, fermée comme l'utilisateur
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of askLicence)().ToList().ForEach(Sub(a)
                                                                                                 a.Close()
                                                                                                 fermée = True
                                                                                             End Sub)
        Dim args = Environment.GetCommandLineArgs()
        mono_runtime_set_main_args(1, {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Inversion.exe")})
        Try
            t.Start()
            Dim f = fenêtres.Cherche_les_extremes
            f.Show() ' comme Application.Run(Cherche_les_extremes)
            Assert.True(fermée)
            Assert.True(Demo)
            Assert.Contains("Version Démonstration", f.Text)
            Assert.True(fenêtres.Fen_installation.Visible)
            Assert.Equal(40, f.GridView1.RowCount)
            Assert.All(Enumerable.Range(0, 40), Sub(i) Assert.IsAssignableFrom(Of Image)(f.GridView1.Item(1, i).Value))
        Finally
            t.Dispose()
            fenêtres.Cherche_les_extremes.Dispose()
            fenêtres.Fen_installation.Dispose()
            fenêtres.Class_protect.Dispose()
            CFRCompliance.LoggedWatcher.Instance.SetLicenceSettings(avant)
            mono_runtime_set_main_args(args.Length, args)
        End Try
    End Sub

    <Fact>
    Sub Fen_installation_enregistre_utilisateur_et_mot_de_passe_chiffre_et_reste_en_demo()
        Dim avant = CFRCompliance.LoggedWatcher.Instance.GetLicenceSettings()
        Demo = True
        ' La vérification qui suit ouvre askLicence en modal : on la ferme comme l'utilisateur.
        Dim fermée As Boolean = False
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of askLicence)().ToList().ForEach(Sub(a)
                                                                                                 a.Close()
                                                                                                 fermée = True
                                                                                             End Sub)
        Dim f As New Fen_installation()
        Try
            f.Show()
            f.UserTxtBox.Text = "formateur"
            f.PwdTxtBox.Text = "secret"
            t.Start()
            f.Button_new.PerformClick()
            Dim CS = CFRCompliance.LoggedWatcher.Instance.GetLicenceSettings()
            Assert.Equal("formateur", CS("Username"))
            Assert.NotEqual("secret", CS("Password"))
            Assert.Equal("secret", El_protect.EllipseProtect.Crypt.DecryptString(CS("Password")))
            Assert.True(fermée) ' la vérification a eu lieu aussitôt, refusée
            Assert.True(Demo)
        Finally
            t.Dispose()
            f.Dispose()
            CFRCompliance.LoggedWatcher.Instance.SetLicenceSettings(avant)
        End Try
    End Sub
End Class
