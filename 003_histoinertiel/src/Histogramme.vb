' Builds a frequency histogram from a slice of a value array and paints it with a fitted
' distribution curve, tolerance limits, a quadratic loss curve and spread bars.
' statistique_descriptive reads the inputs in don, fills SD1 with the mean, overall and short-term
' sigma, resolution, class width and class counts, reloads sampl, and then asks Histo to repaint.
' The Paint handler reads don, SD1 and sampl to derive the horizontal scale, fit the chosen
' distribution and draw. Loading the form runs init, which replaces don with sample data, before
' the first computation. Whenever don changes, statistique_descriptive must run again, because
' only that method refreshes SD1 and sampl.
Imports math_stat
Imports Meta.Numerics
Imports Meta.Numerics.Matrices
Imports Meta.Numerics.Analysis
Imports Meta.Numerics.Statistics
Imports Meta.Numerics.Statistics.Distributions
Imports elli_design


''' <summary>
''' The form owns both the statistics and the drawing; the scale fields mini, maxi, étendue and
''' pixel are set only by the Paint handler.
''' </summary>
Public Class Histogramme
    Private pasdeboite As Boolean = False
    'définition de la structure des données de l'histogramme.
    Public Structure Don_hist
        Public Nb As Integer
        Public Milieu As Double
    End Structure
    ' def des structures de données
    Public Structure SD
        Public His() As Don_hist
        Public Comp As integer
        Public Largeur As Double
        Public nb_classe, nb_valeur As Integer
        Public Max, Min, Moy, sig, Sigi As Double
        Public définition, Q1, Q2, Q3 As double
        Public pas_de_perte As Boolean
    End Structure
    'choix du type de prise en compte des limites de tolerance

    Public Enum TCote
        cible = 1
        Max = 2
        Min = 3
        rien = 0
    End Enum
    ''' <summary>
    ''' Selects the curve fitted to sampl when painting; any value without its own branch, normale
    ''' included, draws a normal curve.
    ''' </summary>
    Public Enum type_distrib
        normale = 1
        Weibull2 = 2
        Weibull3 = 3
        Exponentielle = 4
        Wald = 5
        gamma2 = 6
        Gamma3 = 7
    End Enum

    ''' <summary>
    ''' Input for one histogram. Only Tableau(de) through Tableau(à), both inclusive, are used. When
    ''' LSS equals LSI no limits are drawn and the scale follows the data. IMax set to
    ''' Double.MaxValue switches its bars off. Taille_des_echantillons above 1 makes Sigi come from
    ''' consecutive subgroups of that size.
    ''' </summary>
    Public Structure A_donner
        Public Tableau() As Double 'tableau des données
        Public Nom As String
        Public de As Integer
        Public à As Integer
        Public LSS As Double
        Public LSI As Double
        Public cible As Double
        Public IMax As Double
        Public com1 As String
        Public com2 As String
        Public com3 As String
        Public type_de_cote As TCote
        Public Taille_des_echantillons As Integer
        Public Titre As String
        Public pas_de_perte As Boolean
        Public pas_de_cible As Boolean
        Public type_de_distrib As type_distrib
    End Structure
    ''' <summary>
    ''' Recomputed on every paint from whether LSI differs from LSS, so a value set from outside
    ''' does not last.
    ''' </summary>
    Public dessine_limites As Boolean = True
    Dim design As New Design

    'declaration de variable
    Private Tableau1() As Double
    Public don As A_donner
    Dim SD1 As SD
    Dim couleur As Color
    Private mini, maxi, étendue, pixel As Double
    Private sCp As String = "Cp"
    Private sPp As String = "Pp"
    Private sPpk As String = "Ppk"
    Private sPpm As String = "Ppm"
    ''' <summary>
    ''' A Meta.Numerics sample of the same values, rebuilt by each statistique_descriptive call and
    ''' used by the distribution fits when painting.
    ''' </summary>
    Dim sampl As New Sample

    ''' <summary>
    ''' Initialise les données
    ''' </summary>
    Public Sub init()
        ' Sample data: 19 values, the whole array used, no tolerance type and subgroups of one, so
        ' Sigi comes from successive differences; on a fresh form LSI and LSS are both 0, so no
        ' limits are drawn.
        With don
            .Tableau = {1, 1, 2, 3, 4, 5, 2, 6, 8, 3, 2, 5, 6, 2, 1, 4, 5.5, 3.5, 15}
            .de = 0
            .à = UBound(.Tableau)
            .type_de_cote = TCote.rien
            .Taille_des_echantillons = 1
        End With
    End Sub

    'procedure chargement des formulaire
    Private Sub Histogramme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' init runs first, so anything placed in don before the form loads is replaced by the
        ' sample data.
        init()
        statistique_descriptive()
        Histo.Refresh()
    End Sub

    'procedure des statistiques descriptive
    Public Sub statistique_descriptive()
        Dim i, j, jmax, k, k1, k2, z, ib As Integer
        Dim resf, Xi2, Xi As Double
        Dim s, moy, moy1, s1, V As Double
        Dim int As Double   'valeur min par classe
        Dim intM As Double  'valeur max par classe
        Dim distance2 As Double
        ' ReDim without Preserve gives 21 zeroed classes on every call, so counts never carry
        ' over.
        ReDim SD1.His(20)
        Dim Dif() As Double
        Const MaxDistri As Integer = 200
        ' Count of the inclusive range de..à; at least one value is needed, because element de is
        ' read directly below.
        sd1.nb_valeur = (don.à - don.de) + 1
        sd1.pas_de_perte = don.pas_de_perte
        ' Tableau1 and valeurs_triées are indexed from 0, relative to de.
        ReDim Tableau1(sd1.nb_valeur - 1)
        Dim valeurs_triées(sd1.nb_valeur - 1), écarts(sd1.nb_valeur - 1) As Double
        ' The first value seeds the extremes, sums, copies and sample, so the loop starts at de +
        ' 1.
        sd1.Max = don.Tableau(don.de)
        sd1.Min = don.Tableau(don.de)
        resf = don.Tableau(don.de)
        Xi2 = don.Tableau(don.de) ^ 2
        valeurs_triées(0) = don.Tableau(don.de)
        Tableau1(0) = don.Tableau(don.de)
        Dim sigi2 As Double = 0
        With sampl
            .Clear()
            .Add(don.Tableau(don.de))
        End With

        For i = don.de + 1 To don.à
            Tableau1(i - don.de) = don.Tableau(i)
            sampl.Add(don.Tableau(i))
            valeurs_triées(i - don.de) = don.Tableau(i)
            resf = resf + don.Tableau(i)
            Xi2 = Xi2 + don.Tableau(i) ^ 2
            ' Sums the absolute differences between neighbours inside the range; Tableau(i - 1)
            ' never falls before de, because i starts at de + 1.
            sigi2 = Math.Abs(don.Tableau(i) - don.Tableau(i - 1)) + sigi2
            If don.Tableau(i) > sd1.Max Then sd1.Max = don.Tableau(i)
            If don.Tableau(i) < sd1.Min Then sd1.Min = don.Tableau(i)
        Next
        sd1.Moy = resf / sd1.nb_valeur
        sigi2 = sigi2 / Math.Max(sd1.nb_valeur - 1, 1) ' n − 1 successive differences
        ' When all values are equal, sig falls back to a thousandth of IMax; a single value also
        ' lands here, which keeps the n − 1 divisor below away from zero.
        If (sd1.Max - sd1.Min) = 0 Then
            sd1.sig = don.IMax / 1000
        Else
            ' Σx² + nM² − 2MΣx equals Σ(x − M)², so this is the sample standard deviation with n −
            ' 1; e.g. 1, 3, 2 give 14 + 12 − 24 = 2, and 2 / 2 gives sig = 1.
            sd1.sig = Math.Sqrt((Xi2 + sd1.nb_valeur * sd1.Moy * sd1.Moy - 2 * sd1.Moy * resf) / (sd1.nb_valeur - 1))
        End If
        ' Same fallback for Sigi when no two neighbours differ.
        If sigi2 = 0 Then
            sd1.Sigi = don.IMax / 1000
        Else
            ' Mean absolute successive difference divided by 1.128, the d2 constant for ranges of
            ' two, estimates short-term sigma; e.g. 1, 3, 2 give (2+1)/2 = 1.5 and Sigi about 1.330.
            sd1.Sigi = sigi2 / 1.128
        End If
        ' The sorted copy serves only the resolution search below.
        Array.Sort(valeurs_triées)
        ' With subgroups, Sigi becomes the root of the mean within-subgroup variance divided by
        ' the subgroup size. Groups start at de every Taille_des_echantillons values and only
        ' full groups are read, so an incomplete last group is left out.
        If don.Taille_des_echantillons > 1 Then
            Dim som_var As Double = 0
            Dim maxvc As Integer = 0
            ' Each vc is the first index of a full group; e.g. de = 0, à = 9 and a size of 4 give
            ' vc = 0 and 4, so values 8 and 9 are not used.
            For vc = don.de To don.à - don.Taille_des_echantillons + 1 Step don.Taille_des_echantillons
                Dim cou_s As Double = 0, cou_s2 As Double = 0
                For vc2 = 0 To don.Taille_des_echantillons - 1
                    cou_s += don.Tableau(vc + vc2)
                    cou_s2 += don.Tableau(vc + vc2) ^ 2
                Next
                Dim moy_var As Double = (cou_s) / don.Taille_des_echantillons
                ' Same expansion as for sig, but divided by the group size, giving each group's
                ' variance about its own mean without the n − 1 correction; e.g. the group 1, 3
                ' has mean 2 and variance (10 + 8 − 16) / 2 = 1.
                Dim sigi3 As Double = (cou_s2 + don.Taille_des_echantillons * moy_var * moy_var _
                                                         - 2 * moy_var * cou_s) / don.Taille_des_echantillons
                som_var = som_var + sigi3
                maxvc = maxvc + 1
            Next
            sd1.Sigi = Math.Sqrt(som_var / maxvc)
        End If
        ' écarts starts as a copy of the sorted values.
        valeurs_triées.CopyTo(écarts, 0)
        ' Each of the five passes writes the non-zero neighbour gaps, rounded to 8 decimals, into
        ' the front of écarts and re-sorts; slots past the gaps keep earlier entries. E.g. 1, 2, 3
        ' becomes 1, 1, 3, then 1, 2, 3, and after the fifth pass 1, 1, 3, giving a resolution of
        ' 1.
        For k = 1 To 5
            jmax = 0
            For i = 0 To sd1.nb_valeur - 2
                If Math.Abs(écarts(i + 1) - écarts(i)) <> 0 Then
                    écarts(jmax) = Math.Round(Math.Abs(écarts(i + 1) - écarts(i)), 8)
                    jmax = jmax + 1
                End If
            Next

            Array.Sort(écarts)
        Next k
        i = 0
        Dim indic As Boolean = False
        ' The first entry above 1e-9 becomes définition. The search covers indices 0 to nb_valeur
        ' − 2, and if nothing qualifies, définition keeps whatever SD1 held before.
        Do
            If écarts(i) > 0.000000001 Then
                indic = True
                sd1.définition = écarts(i)
            End If
            i = i + 1
        Loop Until i = (sd1.nb_valeur - 1) Or indic = True

        ' Assigning to an Integer rounds √n to the nearest whole number; e.g. the 19 sample values
        ' give √19 ≈ 4.36, so 4 classes, and the cap of 15 takes effect from 241 values.
        sd1.nb_classe = Math.Sqrt(sd1.nb_valeur)
        If sd1.nb_classe > 15 Then sd1.nb_classe = 15
        ' For a Double, Nothing is 0, so this asks whether a resolution was found. The width is
        ' the range per class rounded to a whole number of resolution steps; e.g. a range of 14, 4
        ' classes and définition 0.5 give 7 steps, a width of 3.5. Without a resolution the width
        ' is a twentieth of the tolerance span.
        If sd1.définition <> Nothing Then
            moy1 = Math.Round((sd1.Max - sd1.Min) / (sd1.nb_classe) / sd1.définition)
            If moy1 > 0 Then
                sd1.Largeur = sd1.définition * moy1
            Else
                sd1.Largeur = sd1.définition
            End If
        Else
            sd1.Largeur = (don.LSS - don.LSI) / 20
        End If
        Array.Clear(sd1.His, 0, sd1.His.Count - 1)
        ' nb_classe is reused as the class counter while the centres are laid out.
        sd1.nb_classe = 0
        ' The first class starts half a resolution step below Min, so edges fall between possible
        ' values; e.g. Min 1, définition 0.5 and width 3.5 give a first centre of 0.75 + 1.75 =
        ' 2.5.
        moy = sd1.Min - (sd1.définition) / 2
        Dim valvc As Double
        ' Classes are added until the last upper edge passes Max or all 21 slots of His are used.
        Do
            valvc = (moy + sd1.Largeur / 2) + (sd1.Largeur * sd1.nb_classe)
            sd1.His(sd1.nb_classe).Milieu = valvc
            sd1.nb_classe = sd1.nb_classe + 1
        Loop Until (sd1.His(sd1.nb_classe - 1).Milieu + sd1.Largeur / 2) > sd1.Max Or sd1.nb_classe = 21
        ' Each value is counted in the class whose open interval contains it; a value lying
        ' exactly on an edge is counted in none.
        For i = don.de To don.à
            moy = don.Tableau(i)
            For k = 0 To sd1.nb_classe - 1
                int = sd1.His(k).Milieu - (sd1.Largeur / 2)
                intM = sd1.His(k).Milieu + (sd1.Largeur / 2)
                If moy > int And moy < intM Then
                    sd1.His(k).Nb = sd1.His(k).Nb + 1
                End If
            Next
        Next
        ' All values are equal, so a single class centred on that value holds them all, overriding
        ' the layout above.
        If (sd1.Max - sd1.Min) = 0 Then
            sd1.nb_classe = 1
            sd1.His(0).Nb = sd1.nb_valeur
            sd1.His(0).Milieu = don.Tableau(don.de)
        End If
        Me.Histo.Refresh()
    End Sub

    'tracé de l'histo
    Private Sub Histo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Histo.Paint
        Dim g As Graphics
        g = e.Graphics
        Dim fonte10 As New Font(design.font, 10)
        Dim fonte8 As New Font(design.font, 8)
        Dim brush As New SolidBrush(Color.Black)
        Dim brush2 As New SolidBrush(Color.Red)
        Dim SF As New StringFormat
        Dim i As Short
        SF.Alignment = StringAlignment.Center
        SF.LineAlignment = StringAlignment.Center
        SF.FormatFlags = StringFormatFlags.DirectionVertical
        Dim pinceau0 As New Pen(Color.Green, 2)

        Dim y, x, y1, x1, xmax As Integer
        Dim larg, pas As Short
        Dim z1, z2 As Double
        Dim txt As String
        Dim C As Color
        Dim xr, yr, widthr, heightr As Integer
        Dim yh As Integer
        Dim yh1, ccc As Double
        Dim xmi As Integer
        Dim yg, hb, lb As Integer

        Dim a, a1 As Integer
        Dim b, b1 As Integer

        Dim xi As Integer
        Dim dp As Integer
        Dim largeur0 As Single
        Dim moy As Double
        Dim ecart As Double
        Dim ech As Integer
        ech = Histo.Height
        Dim largeur = (Histo.Width)
        Dim z As Integer
        ' Any runtime error jumps to L1, leaving the drawing as far as it got.
        On Error GoTo L1
        Dim mini_h, maxi_h As Double
        With SD1
            mini_h = don.LSI
            maxi_h = don.LSS

            ' Equal limits mean no tolerance was given, so the scale follows the data and no limit
            ' lines are drawn.
            If don.LSI = don.LSS Then
                mini_h = .Min
                maxi_h = .Max
                dessine_limites = False
            Else
                dessine_limites = True
            End If
            ' The left end leaves a 10% margin beyond the limits by default and for two-sided
            ' tolerances. It goes four sigma below the mean for a maximum-only tolerance and one
            ' sigma below LSI for a minimum-only one; e.g. LSI 10 and LSS 20 with cible give 9.
            Select Case don.type_de_cote
                Case TCote.cible
                    mini = mini_h - (0.1 * (maxi_h - mini_h))
                Case TCote.Max
                    mini = .Moy - 4 * .sig
                Case TCote.Min
                    mini = mini_h - .sig  ' the scale of histogram
                Case Else
                    mini = mini_h - (0.1 * (maxi_h - mini_h)) 'the scale of histogram 
            End Select
            ' Both ends are then widened so that Moy ± 3 sig and every data value fit on the
            ' scale.
            mini = Math.Min(mini, .Moy - 3 * .sig)
            mini = Math.Min(mini, .Min)
            Select Case don.type_de_cote
                Case TCote.cible
                    maxi = maxi_h + (0.1 * (maxi_h - mini_h))
                Case TCote.Max
                    maxi = maxi_h + (.sig)
                Case TCote.Min
                    maxi = .Moy + (4 * .sig) ' the scale of histogram
                Case Else
                    maxi = maxi_h + (0.1 * (maxi_h - mini_h)) 'the scale of histogram 
            End Select
            maxi = Math.Max(maxi, .Moy + (3 * .sig))
            maxi = Math.Max(.Max, maxi)
            étendue = maxi - mini
            ' Plot area: a 30 px left margin for the count labels and 25 px on the right. Taller
            ' panels keep 45 px above for the title and limit labels and 47 px below for the class
            ' labels.
            xmi = 30
            xmax = largeur - 25
            xr = (xmax + xmi) / 2
            If ech > 120 Then
                y = 45
                y1 = ech - 47
                yr = (y + y1) / 2
            Else
                y = 10
                y1 = ech - 10

                yr = (y + y1) / 2
            End If
            ' pixel converts values to horizontal pixels: x = xmi + (value − mini) × pixel.
            pixel = ((xmax - xmi) / étendue)
            yh = .His(0).Nb
            For i = 1 To CShort(.nb_classe - 1)
                yh = Math.Max(yh, .His(i).Nb)
            Next
            ' yh1 is counts per pixel, chosen so the tallest class stops 25 px below the top; e.g.
            ' a largest count of 9 over 225 px between y and y1 gives 9 / 200 = 0.045.
            yh1 = yh / (y1 - y - 25)
            'axe des y'''''''''''
            g.DrawLine(New Pen(Color.Blue), xmi, y1, xmax, y1)
            g.DrawLine(New Pen(Color.Blue), xmi, y, xmi, y1)
            'pas de gradutaion 
            Select Case yh
                Case Is <= 10
                    pas = 1
                Case Is <= 20
                    pas = 2
                Case Is <= 50
                    pas = 5
                Case Is < 101
                    pas = 10
                Case Is > 100
                    pas = CShort(yh / 10)
            End Select
            'graduation de l'axe des y 
            For i = 0 To CShort(yh) Step pas
                yg = Int(y1 - (i) / yh1)
                g.DrawLine(New Pen(Color.Blue), xmi - 2, yg, xmi + 2, yg)
                txt = Int(i)

                g.DrawString(txt, fonte8, brush, 5, yg - 8)

            Next
            ''''nom de l'histo '''''''''''''''
            x1 = Int(xr - ((Len(don.Nom) * 4)))
            g.DrawString(don.Nom, fonte10, brush, x1, 2)

            'histogramme calcul au debut 
            x = Int(xmi + pixel * (.His(0).Milieu - (.Largeur / 2) - mini))
            x1 = Int(xmi + pixel * (.His(0).Milieu - mini))

            ' rect1 is the label box below the axis; it moves by lb per class so each centre value
            ' is written vertically under its bar.
            Dim rect1 As New Rectangle(x1, ech - 45, lb, 45)
            lb = CInt(.Largeur * pixel)
            larg = .nb_classe - 1
            For i = 0 To larg
                yg = Int(y1 - (.His(i).Nb / yh1))
                hb = y1 - yg
                g.FillRectangle(New SolidBrush(Color.LightGray), x, yg, lb, hb)
                g.DrawRectangle(New Pen(Color.Black), x, yg, lb, hb)
                x = x + lb
                txt = Format(.His(i).Milieu, "0.000")
                ' With six or more classes, only even-numbered classes get a label, which keeps
                ' the labels apart.
                If .nb_classe < 6 Or i / 2 = Math.Round(i / 2) Then
                    g.DrawString(txt, fonte8, brush, rect1, SF)
                End If
                rect1.Offset((lb), 0)
            Next
            ' x and x1 are the pixel positions of LSI and LSS. The maximum-only case draws LSI in
            ' green without a caption, and the minimum-only case draws LSI alone.
            If dessine_limites Then
                x = Int(xmi + (don.LSI - mini) * pixel)
                x1 = Int(xmax - ((maxi - don.LSS) * pixel))
                Select Case don.type_de_cote
                    Case TCote.cible
                        g.DrawLine(New Pen(Color.Red, 3), x, y1, x, y)
                        g.DrawLine(New Pen(Color.Red, 3), x1, y1, x1, y)
                        g.DrawString("LSI", fonte10, brush, x - 10, 15)
                        g.DrawString(Str(don.LSI), fonte10, brush2, x - 10, 30)
                        g.DrawString("LSS", fonte10, brush, x1 - 10, 15)
                        g.DrawString(Str(don.LSS), fonte10, brush2, x1 - 10, 30)
                    Case TCote.Max
                        g.DrawLine(New Pen(Color.Green, 3), x, y1, x, y)
                        g.DrawLine(New Pen(Color.Red, 3), x1, y1, x1, y)
                        g.DrawString("", fonte10, brush, x - 10, 15)
                        g.DrawString(Str(don.LSI), fonte10, brush2, x - 10, 30)
                        g.DrawString("LSS", fonte10, brush, x1 - 10, 15)
                        g.DrawString(Str(don.LSS), fonte10, brush2, x1 - 10, 30)
                    Case TCote.Min
                        g.DrawLine(New Pen(Color.Red, 3), x, y1, x, y)
                        g.DrawString("LSI", fonte10, brush, x - 10, 15)
                        g.DrawString(Str(don.LSI), fonte10, brush2, x - 10, 30)
                End Select


            End If
            Dim parametre(5) As Double
            Dim d1, f1 As Double
            ' Each branch fits sampl and sets f1, which turns a density into a class count. n is
            ' the expected number of values in one class of width Largeur centred on Moy, and d1
            ' is the density at Moy, so density × f1 approximates a count. parametre keeps the
            ' fitted values for the drawing loop.
            Select Case don.type_de_distrib
                Case type_distrib.Weibull2
                    Dim distri As Distributions.WeibullFitResult
                    distri = univariate.FitToWeibull(sampl.ToList)
                    parametre(1) = distri.Shape.Value
                    parametre(0) = distri.Scale.Value
                    Dim dist As New WeibullDistribution(parametre(0), parametre(1))
                    Dim p As Double
                    Dim pp As Double
                    Dim n As Double
                    Dim m As Double
                    p = dist.LeftProbability(.Moy - (.Largeur / 2))
                    pp = dist.RightProbability(.Moy + (.Largeur / 2))
                    n = (1 - (pp) - (p)) * (.nb_valeur)
                    d1 = dist.ProbabilityDensity(.Moy)
                    f1 = n / d1
                Case type_distrib.Weibull3
                    ' The location is searched by shifting all values down in steps of a 5000th of
                    ' the minimum and refitting each time. The search stops when the
                    ' goodness-of-fit probability drops or the shift reaches the minimum; a
                    ' minimum of 0 or below ends it after one fit.
                    Dim valeurs_décalées As New List(Of Double)
                    Dim cv As Double
                    Dim fit_prec As Double
                    Dim p As Double
                    Dim pp As Double
                    Dim n As Double
                    Dim m As Double
                    Dim minimum As Double
                    parametre(3) = 0
                    fit_prec = 0.0
                    minimum = sampl.Minimum
                    Dim dist2 As WeibullDistribution
                    Dim dist As WeibullFitResult
                    Do
                        valeurs_décalées.Clear()
                        For i = 0 To sampl.Count - 1
                            valeurs_décalées.Add(sampl(i) - parametre(3))
                        Next
                        dist = univariate.FitToWeibull(valeurs_décalées)
                        parametre(1) = dist.Shape.Value
                        parametre(0) = dist.Scale.Value
                        cv = dist.GoodnessOfFit.Probability - fit_prec
                        fit_prec = dist.GoodnessOfFit.Probability
                        parametre(3) = parametre(3) + minimum / 5000

                    Loop Until cv < 0 Or parametre(3) >= minimum
                    ' The last increment came after the last fit, so it is taken back to keep the
                    ' shift matching parametre(0) and parametre(1).
                    parametre(3) = parametre(3) - minimum / 5000
                    dist2 = New WeibullDistribution(parametre(0), parametre(1))

                    ' Probabilities and density are taken on the shifted scale, hence Moy −
                    ' parametre(3).
                    p = dist2.LeftProbability(.Moy - parametre(3) - (.Largeur / 2))
                    pp = dist2.RightProbability(.Moy - parametre(3) + (.Largeur / 2))
                    n = (1 - (pp) - (p)) * (.nb_valeur)
                    d1 = dist2.ProbabilityDensity(.Moy - parametre(3))
                    f1 = n / d1

                Case type_distrib.Wald
                    Dim dist As FitResult
                    Dim dd As WaldDistribution
                    dist = WaldDistribution.FitToSample(sampl)
                    parametre(0) = dist.Parameters.ValuesVector(0)
                    parametre(1) = dist.Parameters.ValuesVector(1)
                    dd = New WaldDistribution(parametre(0), parametre(1))
                    Dim p As Double
                    Dim pp As Double
                    Dim n As Double
                    Dim m As Double
                    p = dd.LeftProbability(.Moy - (.Largeur / 2))
                    pp = dd.RightProbability(.Moy + (.Largeur / 2))
                    n = (1 - (pp) - (p)) * (.nb_valeur)
                    d1 = dd.ProbabilityDensity(.Moy)
                    f1 = n / d1

                Case type_distrib.Exponentielle
                    Dim dist As FitResult
                    Dim dd As ExponentialDistribution
                    dist = ExponentialDistribution.FitToSample(sampl)
                    parametre(0) = dist.Parameters.ValuesVector(0)
                    dd = New ExponentialDistribution(dist.Parameters.ValuesVector(0))
                    Dim p As Double
                    Dim pp As Double
                    Dim n As Double
                    Dim m As Double
                    p = dd.LeftProbability(.Moy - (.Largeur / 2))
                    pp = dd.RightProbability(.Moy + (.Largeur / 2))
                    n = (1 - (pp) - (p)) * (.nb_valeur)
                    d1 = dd.ProbabilityDensity(.Moy)
                    f1 = n / d1
                Case type_distrib.gamma2
                    Dim dist As FitResult
                    Dim dd As GammaDistribution
                    dist = GammaDistribution.FitToSample(sampl)
                    parametre(0) = dist.Parameters.ValuesVector(0)
                    parametre(1) = dist.Parameters.ValuesVector(1)
                    dd = New GammaDistribution(dist.Parameters.ValuesVector(0), dist.Parameters.ValuesVector(1))
                    Dim p As Double
                    Dim pp As Double
                    Dim n As Double
                    Dim m As Double
                    p = dd.LeftProbability(.Moy - (.Largeur / 2))
                    pp = dd.RightProbability(.Moy + (.Largeur / 2))
                    n = (1 - (pp) - (p)) * (.nb_valeur)
                    d1 = dd.ProbabilityDensity(.Moy)
                    f1 = n / d1

                Case Else

                    ' By symmetry the two tails outside Moy ± Largeur/2 are equal, so one
                    ' cumulative value at −Largeur/(2 sig) gives n = (1 − 2p) × nb_valeur; e.g. a
                    ' width equal to sig gives xf = −0.5. d1 comes from loi_normale at the mean,
                    ' as in the drawing loop.
                    Dim xf As Double = -.Largeur / 2 / .sig
                    Dim p As Double = LoiNormalecum(xf)
                    Dim n As Double = (1 - (2 * p)) * (.nb_valeur)
                    d1 = loi_normale(.Moy, .Moy, .sig)
                    f1 = n / d1

            End Select

            ' ccc scales the loss parabola (x − cible)² so that it reaches half the plot height at
            ' LSS; e.g. LSS − cible = 2 on a 200 px plot gives ccc = 0.04, so a value 1 from
            ' target is drawn 25 px up.
            ccc = System.Math.Pow(don.LSS - don.cible, 2) _
                                / ((y1 - y) / 2)
            ' a and b are the heights at the left end of the scale, the starting points of the
            ' curve segments.
            a = Int(loi_normale(Math.Max((.Moy - 3.5 * .sig), mini), .Moy, .sig) * f1 / yh1)
            Dim pinceau2 As New Pen(Color.DarkOrange)
            pinceau2.Width = 3
            If (dessine_limites And Not (.pas_de_perte)) Then b = Int(System.Math.Pow((mini - don.cible), 2) _
                                                / ccc)
            ' Every 2 px the pixel is turned back into a value, mini + (i − xmi)/pixel. Its
            ' density times f1/yh1 gives a height, and a segment joins that height to the previous
            ' one.
            For i = xmi + 2 To xmax Step 2
                Select Case don.type_de_distrib
                    Case type_distrib.Weibull2
                        Dim dist1 As New WeibullDistribution(parametre(0), parametre(1))
                        a1 = Int(dist1.ProbabilityDensity(mini + ((i - xmi) / pixel)) * f1 / yh1)
                    Case type_distrib.Weibull3
                        Dim dist1 As New WeibullDistribution(parametre(0), parametre(1))
                        a1 = Int(dist1.ProbabilityDensity(mini + ((i - xmi) / pixel) - parametre(3)) * f1 / yh1)

                    Case type_distrib.Wald
                        Dim dist1 As New WaldDistribution(parametre(0), parametre(1))
                        a1 = Int(dist1.ProbabilityDensity(mini + ((i - xmi) / pixel)) * f1 / yh1)
                    Case type_distrib.Exponentielle
                        Dim dist1 As New ExponentialDistribution(parametre(0))
                        a1 = Int(dist1.ProbabilityDensity(mini + ((i - xmi) / pixel)) * f1 / yh1)
                    Case type_distrib.gamma2
                        Dim dist1 As New GammaDistribution(parametre(0), parametre(1))
                        a1 = Int(dist1.ProbabilityDensity(mini + ((i - xmi) / pixel)) * f1 / yh1)
                    Case Else
                        a1 = Int(loi_normale(mini + ((i - xmi) / pixel), .Moy, .sig) * f1 / yh1)
                End Select
                g.DrawLine(pinceau0, i - 2, y1 - a, i, y1 - a1)
                a = a1
                'trace de la courbe de la cote cible 
                If (dessine_limites And don.type_de_cote = TCote.cible And Not (.pas_de_perte)) Then
                    b1 = Int(System.Math.Pow((mini + (i - xmi) / pixel - don.cible), 2) _
                                                             / ccc)
                    If y1 - b1 > y Then g.DrawLine(pinceau2, i - 2, y1 - b, i, y1 - b1)
                    b = b1
                End If
            Next

            pinceau0.DashStyle = Drawing2D.DashStyle.DashDot
            ' A dash-dot green vertical line at the mean.
            x = Int(xmi + (.Moy - mini) * pixel)
            g.DrawLine(pinceau0, x, y1, x, y)
            'lignes des limites 

            If dessine_limites And Not (don.pas_de_cible) Then
                pinceau0.DashStyle = Drawing2D.DashStyle.DashDot
                x = Int(xmi + (don.cible - mini) * pixel)
                pinceau2.Color = Color.Red
                pinceau2.DashPattern = New Single() {4, 2}
                g.DrawLine(pinceau2, x, y1, x, y)

            End If
            ' The IMax bars are drawn for two-sided tolerances unless IMax is Double.MaxValue.
            If dessine_limites And don.type_de_cote = TCote.cible And don.IMax <> Double.MaxValue Then
                pinceau2.DashStyle = Drawing2D.DashStyle.Solid
                ' If sig² + (Moy − cible)² must stay within IMax², the mean may stray from cible
                ' by at most √(IMax² − sig²); that band is drawn along the top. E.g. IMax 5 and
                ' sig 3 give ±4.
                z1 = Math.Sqrt(Math.Max(0, don.IMax ^ 2 - (.sig ^ 2)))
                Select Case don.type_de_cote
                    Case TCote.cible
                        xi = Int(xmi + (pixel * (don.cible - (z1) - mini)))
                        x = Int(xmi + (pixel * (don.cible + (z1) - mini)))
                    Case TCote.Max
                        xi = Int(xmi + (pixel * (don.cible - mini)))
                        x = Int(xmi + (pixel * (don.cible + (z1) - mini)))
                End Select

                g.DrawLine(pinceau2, xi, y, x, y)
                g.DrawLine(pinceau2, xi, (y + 5), xi, (y - 5))
                g.DrawLine(pinceau2, x, (y + 5), x, (y - 5))
                ' For the current offset of the mean, the spread may reach √(IMax² − (Moy −
                ' cible)²); three times that on each side of Moy is drawn below the axis, with a
                ' tick at the mean. Math.Max turns a negative radicand into a zero-width bar.
                z1 = 3 * Math.Sqrt(Math.Max(0, don.IMax ^ 2 - ((.Moy - don.cible) ^ 2)))
                xi = Int(xmi + (pixel * ((.Moy - z1) - mini)))
                x = Int(xmi + (pixel * ((.Moy + z1) - mini)))
                g.DrawLine(pinceau2, xi, y1 + 5, x, y1 + 5)
                g.DrawLine(pinceau2, xi, y1, xi, y1 + 10)
                g.DrawLine(pinceau2, x, y1, x, y1 + 10)
                xi = Int(xmi + (pixel * ((.Moy) - mini)))
                g.DrawLine(pinceau2, xi, y1, xi, y1 + 5)
            End If
        End With
' The On Error target; reaching it ends the painting.
L1:
    End Sub
End Class
