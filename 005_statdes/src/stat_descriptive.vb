Option Strict Off
Option Explicit On
''' <summary>
''' The form computes the statistics of one feature once and draws them from SD1 in three paint
''' handlers.
''' </summary>
Public Class stat_descriptive

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim pasdeboite As Boolean = False
    Dim dessine_limites As Boolean = True
    Dim SD1 As SD
    '. couleur de la courbe
    Dim couleur As Color
    Dim mini, maxi As Double ' maxi et mini du graph moustache
    Dim étendue As Double 'étendue du graph moustache
    Dim pixel As Double 'pixel/unité graph
    Dim tableau1() As Double
    '00/02/2005
    'Phase 2 des rustines : affichages des bons champs
    Dim sCp As String = "Cp"
    Dim sPp As String = "Pp"
    Dim sPpk As String = "Ppk"
    Dim sPpm As String = "Ppm"


    ''' <summary>
    ''' de and a are inclusive indices into tableau. The sub fills SD1 and refreshes Histo. Any
    ''' run-time error jumps to the end label, leaving SD1 partly filled and Histo not refreshed.
    ''' </summary>
    Sub statistique_descriptive(ByVal titre As String, ByVal Caract As String, ByVal tableau() As Double, ByVal type_nom_min_max As TCote, ByVal LSI As Double, ByVal LSS As Double, ByVal de As Integer, ByVal a As Integer, ByVal taille_des_echantillons As Integer, ByVal type_norme As Short, ByVal commentaire1 As String, ByVal commentaire2 As String, ByVal commentaire3 As String)
        Dim k As Integer
        Dim i As Integer
        Dim a1, a2 As Double, j As Integer
        Dim m1, m As Double
        Dim Q1d, Q2d, Q3d As Double
        Dim Q1i, Q2i, Q3i As Integer
        Dim secteur, somme, var, sigi_sec, var_sec, moy_sec As Double
        Dim nbre_de_secteur As Integer
        Dim m2 As Double
        Dim largeur_double As Double

        ' His holds 21 classes, indices 0 to 20.
        ReDim SD1.His(20)

        Me.Text = titre

        On Error GoTo Erreur_Stat_descriptive

        '00/02/2005 
        If type_norme = 1 Then
            sCp = "Cm"
            sPp = "Cp"
            sPpk = "Cpk"
            sPpm = "Cpm"
        Else
            sCp = "Cp"
            sPp = "Pp"
            sPpk = "Ppk"
            sPpm = "Ppm"
        End If

        SD1.de = de : SD1.à = a
        SD1.type_de_cote = type_nom_min_max
        SD1.Nom = Caract
        SD1.com1 = commentaire1
        SD1.com2 = commentaire2
        SD1.com3 = commentaire3
        ' The count is inclusive: de 5 and a 14 give 10 values.
        SD1.nb_valeur = SD1.à - SD1.de + 1
        ReDim tableau1(SD1.nb_valeur - 1)
        Dim tableau_trié(SD1.nb_valeur - 1) As Double

        'TROUVER LE MAX ET LE MIN
        SD1.LSS = LSS : SD1.LSI = LSI
        SD1.Max = tableau(SD1.de)
        SD1.Min = tableau(SD1.de)
        somme = tableau(SD1.de) : var = tableau(SD1.de) ^ 2
        tableau_trié(0) = tableau(SD1.de)
        tableau1(0) = tableau(SD1.de)
        m1 = 0
        For i = SD1.de + 1 To SD1.à
            tableau1(i - SD1.de) = tableau(i)
            tableau_trié(i - SD1.de) = tableau(i)
            somme = somme + tableau(i)
            var = var + tableau(i) ^ 2
            m1 = Math.Abs(tableau(i) - tableau(i - 1)) + m1
            If tableau(i) > SD1.Max Then SD1.Max = tableau(i)
            If tableau(i) < SD1.Min Then SD1.Min = tableau(i)
        Next

        'CALCUL DE LA MOYENNE, DE L'ECART TYPE, DE SIGI(PUISSANCE) SI = 1

        SD1.Moy = somme / SD1.nb_valeur : m1 = m1 / (SD1.nb_valeur - 1)
        ' (Σx² + nμ² − 2μΣx)/n equals Σ(x−μ)²/n, the population variance. Example: 10, 12, 11 give
        ' (365 + 363 − 726)/3, so sig ≈ 0.816.
        SD1.sig = Math.Sqrt((var + SD1.nb_valeur * SD1.Moy * SD1.Moy - 2 * SD1.Moy * somme) / SD1.nb_valeur)
        ' This is the mean moving range divided by 1.128. m1 sums |x(i) − x(i−1)| in input order
        ' and is divided by the nb_valeur − 1 ranges. Example: 10, 12, 11 give 3/2 = 1.5, so Sigi ≈ 1.330.
        SD1.Sigi = m1 / 1.128
        ' The sorted copy serves the quartiles and the resolution. tableau1 keeps input order for
        ' the box plot.
        Array.Sort(tableau_trié)

        'CAS OU J'AI LE NUM DES ECHANTILLONS (20/02/03)

        If taille_des_echantillons > 1 Then
            somme = 0
            ' Groups are consecutive runs of taille_des_echantillons values starting at de. Only
            ' whole groups are taken, so an incomplete last group is left out and nothing past à
            ' is read.
            For k = SD1.de To SD1.à - taille_des_echantillons + 1 Step taille_des_echantillons
                secteur = 0 : var_sec = 0
                For j = 0 To taille_des_echantillons - 1
                    secteur = secteur + tableau(k + j)
                    var_sec = var_sec + tableau(k + j) ^ 2
                Next
                moy_sec = secteur / taille_des_echantillons
                sigi_sec = (var_sec + taille_des_echantillons * moy_sec * moy_sec - 2 * moy_sec * secteur) / taille_des_echantillons
                somme = somme + sigi_sec
                nbre_de_secteur = nbre_de_secteur + 1
            Next
            ' This replaces the moving-range estimate with the root of the mean within-group
            ' population variance. Example: groups {1,3} and {2,4} each give 1, so Sigi = 1.
            SD1.Sigi = Math.Sqrt(somme / nbre_de_secteur)
        End If

        'CALCUL DES QUARTILES

        Q1d = 0.25 * (SD1.nb_valeur + 1)
        ' Position q·(n+1) is 1-based, so each quartile is interpolated between zero-based indices
        ' Qi−1 and Qi. Example, n = 10: Q1d = 2.75 and Q1 = s(1) + (s(2) − s(1))·0.75. With fewer
        ' than four values a position is kept within 1 to n, the first and last sorted values.
        Q1d = Math.Max(Q1d, 1)
        Q1i = Int(Q1d)
        Q2d = 0.5 * (SD1.nb_valeur + 1)
        Q2i = Int(Q2d)
        Q3d = Math.Min(0.75 * (SD1.nb_valeur + 1), SD1.nb_valeur)
        Q3i = Math.Min(Int(Q3d), SD1.nb_valeur - 1)

        SD1.Q1 = tableau_trié(Q1i - 1) + (tableau_trié(Q1i) - tableau_trié(Q1i - 1)) * (Q1d - Q1i)
        SD1.Q2 = tableau_trié(Q2i - 1) + (tableau_trié(Q2i) - tableau_trié(Q2i - 1)) * (Q2d - Q2i)
        SD1.Q3 = tableau_trié(Q3i - 1) + (tableau_trié(Q3i) - tableau_trié(Q3i - 1)) * (Q3d - Q3i)

        'CALCUL DE LA DEFINITION


        j = 0
        ' Collects every non-zero gap between neighbouring sorted values. If all values are equal,
        ' interval keeps its single 0 element and définition is 0.
        Dim interval(0), interval1(0) As Double
        For i = 1 To SD1.nb_valeur - 1
            If Math.Abs(tableau_trié(i) - tableau_trié(i - 1)) <> 0 Then
                ReDim Preserve interval(j)
                interval(j) = Math.Abs(tableau_trié(i) - tableau_trié(i - 1))
                j = j + 1
            End If
        Next

        Array.Sort(interval) : SD1.définition = interval(0)

        ' When the smallest gap exceeds a fifteenth of the range, the smallest non-zero difference
        ' between distinct gaps is tried instead. Example: 10.00, 10.02, 10.05 give gaps 0.02 and
        ' 0.03 and range/15 ≈ 0.0033, so définition becomes 0.01. Differences under a thousandth of
        ' the smallest gap are rounding noise; if none is left, définition stays the smallest gap.
        If SD1.définition > (SD1.Max - SD1.Min) / 15 Then
            j = 0
            For i = 1 To UBound(interval)
                If interval(i) - interval(i - 1) > SD1.définition / 1000 Then
                    ReDim Preserve interval1(j)
                    interval1(j) = interval(i) - interval(i - 1)
                    j = j + 1
                End If
            Next
            Array.Sort(interval1)
            If interval1(0) > 0 And interval1(0) < SD1.définition Then SD1.définition = interval1(0)
        End If

        'ON COMPARE LE NBE DE VALEUR AU POUVOIR SEPARATEUR DE L'APPAREIL
        'CALCUL DU NOMBRE DE CLASSES

        SD1.nb_classe = Math.Sqrt(SD1.nb_valeur)
        ' The class count is the square root of nb_valeur, rounded on assignment to Integer and
        ' capped at 15. Example: 50 values give 7 and 300 give 15.
        If SD1.nb_classe > 15 Then SD1.nb_classe = 15

        'CALCUL DE LA LARGEUR DE CLASSE

        If SD1.définition <> 0 Then
            ' The width is a whole number of resolution steps, so edges stay on the measurement
            ' grid. Example: range 0.5, 7 classes and définition 0.01 give 0.0714/0.01, which
            ' rounds to 7, so the width is 0.07.
            largeur_double = Math.Round((SD1.Max - SD1.Min) / SD1.nb_classe / SD1.définition)
            SD1.Largeur = SD1.définition * largeur_double
        Else
            SD1.Largeur = (SD1.Max - SD1.Min) / SD1.nb_classe
        End If


        'CREATION DE L'HISTOGRAMME------------------------------------------------------------------

        Array.Clear(SD1.His, 0, 20) : SD1.nb_classe = 0

        'On trouve le milieu de la première classe

        m = SD1.Min - SD1.définition / 2
        ' The first class starts at Min − définition/2. Example: Min 10.00, définition 0.01 and
        ' Largeur 0.07 give edges 9.995, 10.065, … and a first centre of 10.03. Classes are added
        ' until the last upper edge passes Max or the 21 entries of His are used, as with
        ' Largeur 0 when all values are equal.
        Do
            m2 = m + SD1.Largeur / 2 + SD1.Largeur * SD1.nb_classe
            SD1.His(SD1.nb_classe).Milieu = m2
            SD1.nb_classe = SD1.nb_classe + 1
        Loop Until SD1.His(SD1.nb_classe - 1).Milieu + SD1.Largeur / 2 > SD1.Max Or SD1.nb_classe = 21

        'CALCUL DU NOMBRE PAR CLASSE

        For i = SD1.de To SD1.à
            m2 = tableau(i)
            For j = 0 To SD1.nb_classe - 1
                a1 = SD1.His(j).Milieu - SD1.Largeur / 2
                a2 = SD1.His(j).Milieu + SD1.Largeur / 2
                ' Both class edges are strict, so a value exactly on an edge is counted in no
                ' class. Starting the edges half a définition below Min keeps values that sit on
                ' the resolution grid off the edges.
                If (m2 > a1 And m2 < a2) Then
                    SD1.His(j).Nb = SD1.His(j).Nb + 1
                End If
            Next
        Next
        ' All values equal: a single class centred on that value.
        If SD1.Max = SD1.Min Then
            SD1.nb_classe = 1
            SD1.His(0).Nb = SD1.nb_valeur
            SD1.His(0).Milieu = SD1.Min
        End If

        Histo.Refresh()
Erreur_Stat_descriptive:
    End Sub
    Private Sub Moustache_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Moustache.Paint
        Dim Dessin As Graphics = e.Graphics
        Dim penducolor_vert As Pen
        Dim largeur As Integer
        Dim largeur_boite As Integer
        Dim Police1 As New Font("Arial", 10)
        Dim Police2 As New Font("Arial", 8)
        Dim Blackbrush As New SolidBrush(Color.Black)
        Dim Redbrush As New SolidBrush(Color.Red)
        Dim StrFormat As New StringFormat
        Dim i As Integer
        Dim Q1_secondaire As Double

        'SI LES LIMITES SUP ET INF SONT EGAUX ON LES RECADRE SUR LE MIN ET LE MAX
        If SD1.LSI = SD1.LSS Then
            SD1.LSI = SD1.Min
            SD1.LSS = SD1.Max
            dessine_limites = False
        End If
        ' The scale spans the limits, Moy ± 3 sig and the data, and maps that span onto 200 pixels
        ' starting at x = 50. Example: mini 9.9 and maxi 10.1 give pixel = 1000 per unit.
        mini = SD1.LSI
        If SD1.Moy - 3 * SD1.sig < mini Then mini = SD1.Moy - 3 * SD1.sig
        If SD1.Min < mini Then mini = SD1.Min
        maxi = SD1.LSS
        If SD1.Moy + 3 * SD1.sig > maxi Then maxi = SD1.Moy + 3 * SD1.sig
        If SD1.Max > maxi Then maxi = SD1.Max
        étendue = maxi - mini
        pixel = 200 / étendue
        StrFormat.Alignment = StringAlignment.Center
        StrFormat.LineAlignment = StringAlignment.Center
        StrFormat.FormatFlags = StringFormatFlags.DirectionVertical
        penducolor_vert = New Pen(Color.Green, 2)

        Dessin.DrawString("Boîte à Moustache", Police1, Blackbrush, 100, 1)
        'CALCUL DE LA MOUSTACHE

        largeur = Int(50 + pixel * (SD1.Q1 - mini))
        largeur_boite = Int((SD1.Q3 - SD1.Q1) * pixel)
        Dessin.FillRectangle(New SolidBrush(Color.LightGray), largeur, 20, largeur_boite, 60)
        Dessin.DrawRectangle(New Pen(Color.Blue, 3), largeur, 20, largeur_boite, 60)
        largeur = Int(50 + pixel * (SD1.Q2 - mini))
        Dessin.DrawLine(New Pen(Color.Red, 3), largeur, 20, largeur, 80)
        Q1_secondaire = SD1.Max
        ' The upper whisker stops at Max or at Q3 + 1.5·IQR, whichever is lower. The lower whisker
        ' below mirrors this around Q1.
        If SD1.Max > SD1.Q3 + (SD1.Q3 - SD1.Q1) * 1.5 Then Q1_secondaire = SD1.Q3 + (SD1.Q3 - SD1.Q1) * 1.5

        largeur = Int(50 + pixel * (SD1.Q3 - mini))
        Dim largeur1 As Integer = Int(50 + pixel * (Q1_secondaire - mini))
        Dessin.DrawLine(New Pen(Color.Blue, 3), largeur, 50, largeur1, 50)
        Q1_secondaire = SD1.Min

        If SD1.Min < SD1.Q1 - (SD1.Q3 - SD1.Q1) * 1.5 Then Q1_secondaire = SD1.Q1 - (SD1.Q3 - SD1.Q1) * 1.5
        largeur = Int(50 + pixel * (Q1_secondaire - mini))
        largeur1 = Int(50 + pixel * (SD1.Q1 - mini))

        Dessin.DrawLine(New Pen(Color.Blue, 3), largeur, 50, largeur1, 50)
        For i = 0 To UBound(tableau1)
            ' Values outside the 1.5·IQR fences are marked with red circles.
            If (tableau1(i) > SD1.Q3 + (SD1.Q3 - SD1.Q1) * 1.5) Or (tableau1(i) < SD1.Q1 - (SD1.Q3 - SD1.Q1) * 1.5) Then
                largeur = Int(50 + pixel * (tableau1(i) - mini))
                Dessin.DrawEllipse(New Pen(Color.Red, 3), largeur, 50, 3, 3)
            End If
        Next
    End Sub
    Private Sub résultat_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles résultat.Paint
        Dim Dessin As Graphics = e.Graphics
        Dim Police As New Font("system", 10)
        Dim Police1 As New Font("Arial", 10)
        Dim Blackbrush As New SolidBrush(Color.Black)
        Dim Greenbrush As New SolidBrush(Color.Green)
        Dim Redbrush As New SolidBrush(Color.Red)
        Dim StrFormat As New StringFormat
        Dim proba As Double
        Dim pourcent As String

        Dim sign_Cpk As Double

        'SI LES LIMITES SUP ET INF SONT EGAUX OU NON PRECISE ON LES RECADRE SUR LE MIN ET LE MAX
        If SD1.LSI = SD1.LSS Then
            SD1.LSI = SD1.Min
            SD1.LSS = SD1.Max
            dessine_limites = False
        End If

        ' AFFICHE LES STATISTIQUES-------------------------------------------------------------------------------------

        'DEFINIT LE SENS, LA POLICE ET LA DISTANCE ENTRE LES GROUPES DE TEXTE
        Dessin.DrawString("Nb de valeur", Police1, Blackbrush, 10, 20)
        Dessin.DrawString("Moyenne", Police1, Blackbrush, 10, 40)
        Dessin.DrawString("Ecart type LT", Police1, Blackbrush, 10, 60)
        Dessin.DrawString("Ecart type CT", Police1, Blackbrush, 10, 80)
        Dessin.DrawString("Moy + 3 sig", Police1, Blackbrush, 10, 100)
        Dessin.DrawString("Maxi", Police1, Blackbrush, 10, 120)
        Dessin.DrawString("Moy - 3 Sig", Police1, Blackbrush, 10, 140)
        Dessin.DrawString("Mini", Police1, Blackbrush, 10, 160)
        'Only if cote cible <-> lsi lsi <> lss
        If dessine_limites Then
            Dessin.DrawString("% hors Maxi", Police1, Blackbrush, 10, 180)
            Dessin.DrawString("% hors Mini", Police1, Blackbrush, 10, 200)
            Dessin.DrawString("z", Police1, Blackbrush, 10, 240)
            Dessin.DrawString(sCp, Police1, Blackbrush, 10, 260)
            Dessin.DrawString(sPp, Police1, Blackbrush, 10, 280)
            Dessin.DrawString(sPpk, Police1, Blackbrush, 10, 300)
            Dessin.DrawString(sPpm, Police1, Blackbrush, 10, 320)
        End If
        Dessin.DrawString("définition", Police1, Blackbrush, 10, 340)
        Dessin.DrawString(SD1.com1, Police1, Redbrush, 10, 370)
        Dessin.DrawString(SD1.com2, Police1, Redbrush, 10, 390)
        Dessin.DrawString(SD1.com3, Police1, Redbrush, 10, 410)

        'AFFICHE LES sd1--------------------------------------------------------------

        Dessin.DrawString(": " & Str(SD1.nb_valeur), Police1, Greenbrush, 100, 20)
        pourcent = Format(SD1.Moy, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 40)
        pourcent = Format(SD1.sig, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 60)
        pourcent = Format(SD1.Sigi, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 80)
        pourcent = Format(SD1.Moy + 3 * SD1.sig, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 100)
        pourcent = Format(SD1.Max, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 120)
        pourcent = Format(SD1.Moy - 3 * SD1.sig, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 140)
        pourcent = Format(SD1.Min, "0.000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 160)
        'Only if cote cible <-> lsi lsi <> lss
        If dessine_limites Then
            '..Zone de défaut lss
            Dim t As Double = (SD1.LSS - SD1.Moy) / SD1.sig
            ' Both branches pass a non-negative argument to LoiNormalecum. Example: LSS 10.1, Moy
            ' 10 and sig 0.05 give t = 2.
            If t >= 0 Then
                proba = 1 - statistique.LoiNormalecum(t)
            Else
                proba = statistique.LoiNormalecum(-t)
            End If
            pourcent = Format(proba * 100, "0.0000") & "%"
            ' The upper percentage is hidden for a Min feature, and the lower one for a Max
            ' feature.
            If SD1.type_de_cote <> TCote.Min Then Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 180)
            '..Zone de défaut lsi
            t = (SD1.Moy - SD1.LSI) / SD1.sig
            If t >= 0 Then
                proba = 1 - statistique.LoiNormalecum(t)
            Else
                proba = statistique.LoiNormalecum(-t)
            End If
            pourcent = Format(proba * 100, "0.0000") & "%"
            If SD1.type_de_cote <> TCote.Max Then Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 200)
            '..Zscore pour la nouvelle tachnologie
            pourcent = Format((3 * (SD1.LSS - SD1.LSI)) / (6 * SD1.Sigi), "0.00")
            Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 240)
            '..Cp
            pourcent = Format(((SD1.LSS - SD1.LSI) / (6 * SD1.Sigi)), "0.00")
            If SD1.type_de_cote = TCote.cible Then Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 260)
            '..Pp
            pourcent = Format(((SD1.LSS - SD1.LSI) / (6 * SD1.sig)), "0.00")
            If SD1.type_de_cote = TCote.cible Then Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 280)
            '..Cpk
            Dim Cpks, Cpki As Double
            ' Example: LSI 9.9, LSS 10.1, Moy 10.02 and sig 0.02 give Cpks 1.33 and Cpki 2.00. A
            ' cible feature shows the smaller of the two; Max and Min features show only their own
            ' side.
            Cpks = (SD1.LSS - SD1.Moy) / (3 * SD1.sig)
            Cpki = (SD1.Moy - SD1.LSI) / (3 * SD1.sig)
            If SD1.type_de_cote = TCote.cible Then sign_Cpk = Matrice_Lib.Min(Cpks, Cpki)
            If SD1.type_de_cote = TCote.Max Then sign_Cpk = Cpks
            If SD1.type_de_cote = TCote.Min Then sign_Cpk = Cpki
            pourcent = Format(sign_Cpk, "0.00")
            Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 300)
            '..Cpm
            If SD1.type_de_cote = TCote.cible Then sign_Cpk = ((SD1.LSS - SD1.LSI) / (6 * (Math.Sqrt(SD1.sig ^ 2 + (SD1.Moy - ((SD1.LSS + SD1.LSI) / 2)) ^ 2))))
            If SD1.type_de_cote = TCote.Max Then sign_Cpk = ((SD1.LSS - SD1.LSI) / (1.46 * (Math.Sqrt(SD1.sig ^ 2 + SD1.Moy ^ 2))))
            pourcent = Format(sign_Cpk, "0.00")
            If SD1.type_de_cote <> TCote.Min Then Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 320)
        End If
        pourcent = Format(SD1.définition, "0.000000")
        Dessin.DrawString(": " & pourcent, Police1, Greenbrush, 100, 340)

    End Sub

    Private Sub stat_descriptive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Histo.Refresh()
    End Sub

    Private Sub Histo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Histo.Paint
        Dim Dessin As Graphics = e.Graphics
        Dim densité_moy, N, NP As Double
        Dim proba_classe, facteur As Double
        Dim largeur1 As Integer, hauteur As Integer
        Dim largeur As Integer
        Dim largeur_histo, maxi_histo As Integer
        Dim hütchen As Short, i As Short
        Dim y As Integer
        Dim Police1 As New Font("Arial", 10)
        Dim Police2 As New Font("Arial", 8)
        Dim pourcentage As String
        Dim Blackbrush As New SolidBrush(Color.Black)
        Dim Redbrush As New SolidBrush(Color.Red)
        Dim StrFormat As New StringFormat
        Dim rectangle0 As Rectangle

        StrFormat.Alignment = StringAlignment.Center
        StrFormat.LineAlignment = StringAlignment.Center
        StrFormat.FormatFlags = StringFormatFlags.DirectionVertical
        Dim penandcolor_vert As New Pen(Color.Green, 2)
        'HISTOGRAMME----------------------------------------------------------------------------
        On Error GoTo Erreur_Stat_descriptive

        'SI LES LIMITES SUP ET INF SONT EGAUX OU NON PRECISE ON LES RECADRE SUR LE MIN ET LE MAX

        If SD1.LSI = SD1.LSS Then
            SD1.LSI = SD1.Min
            SD1.LSS = SD1.Max
            dessine_limites = False
        End If
        'DETERMINE LES PARAMETRES MINI et MAXI
        mini = SD1.LSI
        If SD1.Moy - 3 * SD1.sig < mini Then mini = SD1.Moy - 3 * SD1.sig
        If SD1.Min < mini Then mini = SD1.Min
        maxi = SD1.LSS
        If SD1.Moy + 3 * SD1.sig > maxi Then maxi = SD1.Moy + 3 * SD1.sig
        If SD1.Max > maxi Then maxi = SD1.Max
        étendue = maxi - mini
        pixel = 200 / étendue
        largeur_histo = SD1.Largeur * pixel 'LARGEUR_HISTO : en pixel

        'CALCUL DU FACTEUR DES ORDONNEES
        maxi_histo = SD1.His(0).Nb
        For i = 1 To SD1.nb_classe - 1
            If SD1.His(i).Nb > maxi_histo Then maxi_histo = SD1.His(i).Nb
        Next
        ' N is counts per pixel, so the tallest bar is 200 pixels high. Example: 40 counts give N
        ' = 0.2, and a bar of 10 is then 50 pixels.
        N = maxi_histo / 200

        'DESSIN DES AXES
        Dessin.DrawLine(New Pen(Color.Blue), 20, 250, 280, 250)
        Dessin.DrawLine(New Pen(Color.Blue), 20, 50, 20, 250)
        'TRACE LES HUTCHENS EN ORDONNEE

        Select Case maxi_histo
            Case Is <= 10 : hütchen = 1
            Case Is <= 20 : hütchen = 2
            Case Is <= 50 : hütchen = 5
            Case Is < 101 : hütchen = 10
            ' Above 100 the tick step is a tenth of the maximum; for example, 250 gives 25.
            Case Is > 100 : hütchen = maxi_histo / 10
        End Select
        For i = 0 To maxi_histo Step hütchen
            hauteur = Int(250 - i / N)

            Dessin.DrawLine(New Pen(Color.Blue), 20, hauteur, 24, hauteur)
            pourcentage = Int(i) 'DEFINITION POUR, VAR :POURCENTAGE
            hauteur = Int(250 - i / N)

            Dessin.DrawString(pourcentage, Police2, Blackbrush, 10, hauteur, StrFormat)
        Next

        'DERSSIN DES HISTOGRAMME


        largeur1 = Int(50 + pixel * (SD1.His(0).Milieu - SD1.Largeur / 2 - mini))
        ' This is the label box under the axis. It moves one class width per class, and its text
        ' is vertical.
        rectangle0 = New Rectangle(largeur1, 252, largeur_histo, 45)
        For i = 0 To SD1.nb_classe - 1
            largeur1 = Int(50 + pixel * (SD1.His(i).Milieu - SD1.Largeur / 2 - mini))
            hauteur = Int(250 - SD1.His(i).Nb / N)
            y = Int(SD1.His(i).Nb / N)
            Dessin.FillRectangle(New SolidBrush(Color.LightGray), largeur1, hauteur, largeur_histo, y)
            Dessin.DrawRectangle(New Pen(Color.Black), largeur1, hauteur, largeur_histo, y)
            pourcentage = Format(SD1.His(i).Milieu, "0.000")
            Dessin.DrawString(pourcentage, Police2, Blackbrush, rectangle0, StrFormat)
            rectangle0.Offset(largeur_histo, 0)
        Next

        If dessine_limites Then

            'DESSIN DES LIMITES + MARQUAGE DES LIMITES---------------------------------------

            largeur1 = Int(50 + (SD1.LSI - mini) * pixel)
            ' This equals 50 + (LSS − mini)·pixel, since étendue·pixel is 200.
            largeur = Int(250 - (maxi - SD1.LSS) * pixel)
            Dessin.DrawLine(New Pen(Color.Red, 3), largeur1, 250, largeur1, 50)
            Dessin.DrawLine(New Pen(Color.Red, 3), largeur, 250, largeur, 50)
            Dessin.DrawString("LSI", Police1, Blackbrush, largeur1 - 10, 15)
            Dessin.DrawString(Str(SD1.LSI), Police1, Redbrush, largeur1 - 10, 30)
            Dessin.DrawString("LSS", Police1, Blackbrush, largeur - 10, 15)
            Dessin.DrawString(Str(SD1.LSS), Police1, Redbrush, largeur - 10, 30)
            Dessin.DrawString(SD1.Nom, Police1, Blackbrush, 150, 2)
        End If
        'CONSTRUCTION DE LA COURBE NORMALE----------------------------------------------------------------
        proba_classe = statistique.LoiNormalecum(-SD1.Largeur / 2 / SD1.sig)
        NP = (1 - 2 * proba_classe) * SD1.nb_valeur
        densité_moy = statistique.loi_normale(SD1.Moy, SD1.Moy, SD1.sig)
        facteur = NP / densité_moy
        Dim Xmin As Integer, Xmax As Integer
        Xmin = Int(50 + (SD1.Moy - 3 * SD1.sig - mini) * pixel)
        Xmax = Int(50 + (SD1.Moy + 3 * SD1.sig - mini) * pixel)
        hauteur = Int(statistique.loi_normale(SD1.Moy - 3 * SD1.sig, SD1.Moy, SD1.sig) * facteur / N)
        ' Each 2-pixel step converts x back to a value with mini + (x − 50)/pixel.
        For i = Xmin + 2 To Xmax Step 2

            y = Int(statistique.loi_normale(mini + (i - 50) / pixel, SD1.Moy, SD1.sig) * facteur / N)

            Dessin.DrawLine(penandcolor_vert, i - 2, 250 - hauteur, i, 250 - y)
            hauteur = y
        Next
        ' The dash style is set only after the curve, so the curve stays solid.
        penandcolor_vert.DashStyle = Drawing2D.DashStyle.DashDot
        largeur = Int(50 + (SD1.Moy - mini) * pixel)
        Dessin.DrawLine(penandcolor_vert, largeur, 250, largeur, 50)

Erreur_Stat_descriptive:
        Exit Sub
    End Sub
#Region "Déclaration de structures et d'énumérations pour les histogrammes"

    Public Enum TCote
        cible = 1
        Max = 2
        Min = 3
    End Enum

    Public Structure Don_hist
        Dim Nb As Integer
        Dim Milieu As Double
    End Structure

    ''' <summary>
    ''' sig is the population deviation over all values and Sigi the short-term one. de and à are
    ''' inclusive.
    ''' </summary>
    Public Structure SD
        Dim His() As Don_hist
        Dim Nom As String
        Dim Comp As Integer
        Dim type_de_cote As TCote
        Dim de As Integer, à As Integer
        Dim Largeur As Double
        Dim nb_classe As Integer
        Dim nb_valeur As Integer
        Dim LSS As Double
        Dim LSI As Double
        Dim Max As Double
        Dim Min As Double
        Dim Moy As Double
        Dim sig As Double
        Dim Sigi As Double
        Dim définition As Double
        Dim Q1 As Double
        Dim Q2 As Double
        Dim Q3 As Double
        Dim com1, com2, com3 As String
    End Structure

#End Region
End Class
