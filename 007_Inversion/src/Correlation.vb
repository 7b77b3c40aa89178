' Shows a scatter plot and a straight-line regression of noise against one characteristic of one
' part, across all compressors, in a window whose two combo boxes pick the part and the
' characteristic. The choices live in shared variables (choixPièce, Choixcote) that image_Paint
' reads; each selection change calls Image.Refresh, so the plot, the fitted equation and the
' coefficient table are rebuilt on every repaint. In Demo mode a selection locks its combo and
' clears CorrélationOK, and closing only hides the form.
Imports math_stat.Math_stat
Friend Class Correlation
    Inherits System.Windows.Forms.Form
    Dim MX As Matrice
    Dim Ty As Vecteur
    Dim Coef As Vecteur


    Private Sub choixP1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles choixP1.SelectedIndexChanged
        ' SelectedIndex starts at 0 while characteristics are numbered from 1, so index 0 becomes
        ' Choixcote 1.
        Choixcote = choixP1.SelectedIndex + 1
        intitulé.Text = "Corrélation pièce " & Str(choixPièce) & ", Caractéristique " & Str(Choixcote) & ", avec le bruit"
        Image.Refresh()
        If Demo Then
            choixP1.Enabled = False
            CorrélationOK = False ' pour bien notifier qu'on a choisi avec les fleches
        End If
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dim i As Short
        Dim ind As String
        ' Picking a part rebuilds the characteristic list from that part's Nb_cotes count and
        ' falls back to characteristic 1, since the old number may not exist for the new part.
        choixPièce = Combo1.SelectedIndex + 1
        'effacement des items de la combo
        choixP1.Items.Clear()
        '
        For i = 1 To Nb_cotes(choixPièce)
            ind = "caractéristique " & Format(i, "00")
            choixP1.Items.Add(ind)
        Next i
        choixP1.Text = "caractéristique 01"
        Choixcote = 1
        intitulé.Text = "Corrélation pièce " & Str(choixPièce) & ", Caractéristique " & Str(Choixcote) & ", avec le bruit"

        'Graphe et corrèl
        Image.Refresh()
        If Demo Then
            Combo1.Enabled = False
            CorrélationOK = False
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
    Private Sub Correlation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim ind As String
        Dim i As Short
        Dim ok As Boolean = CorrélationOK ' les choix que font choixP1.Text et Combo1.Text ci-dessous ne sont pas ceux de l'utilisateur

        ' Zero means no part has been chosen yet, and Nb_cotes and tab_cote are indexed from 1.
        If choixPièce = 0 Then
            choixPièce = 1 'pièce par défaut
        End If


        'effacement des items de la combo
        choixP1.Items.Clear()
        '
        'Génération du combo
        For i = 1 To Nb_cotes(choixPièce)
            ind = "caractéristique " & Format(i, "00")
            choixP1.Items.Add(ind)
        Next i
        choixP1.Text = "caractéristique 01"
        Choixcote = 1
        'effacement des items de la combo
        Combo1.Items.Clear()
        '
        'Génération du combo
        For i = 1 To nb_pièces
            ind = "pièce " & Format(i, "00")
            Combo1.Items.Add(ind)
        Next i
        Combo1.Text = "pièce " & Format(choixPièce, "00")
        CorrélationOK = ok : choixP1.Enabled = True : Combo1.Enabled = True
        intitulé.Text = "Corrélation pièce " & Str(choixPièce) & ", Caractéristique " & Str(Choixcote) & ", avec le bruit"
        ' In Demo mode the combos stay usable only while CorrélationOK is still True.
        If Demo And Not CorrélationOK Then
            Combo1.Enabled = False
            choixP1.Enabled = False
        End If
    End Sub

    Private Sub Correlation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the close and hiding keeps this form instance alive for reuse, so Load does
        ' not run again when it is shown later.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub image_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Image.Paint
        Dim g As System.Drawing.Graphics = e.Graphics
        Dim police As New Font("Arial", 10)
        Dim police2 As New Font("Arial", 8)
        Dim police3 As New Font("Arial", 12, FontStyle.Bold)
        Dim SolidBrush1 As New SolidBrush(Color.Black)
        Dim SolidBrushRed As New SolidBrush(Color.Red)
        Dim SolidBrushBleu As New SolidBrush(Color.Blue)
        Dim format1, formath As New StringFormat
        Dim PenBlue As New Pen(Color.Blue)
        Dim PenGreen1 As New Pen(Color.Green)
        Dim PenRed As New Pen(Color.Red)
        Dim crayon As New Pen(Color.Black)
        Dim Wi As Integer = Image.Width
        Dim Hi As Integer = Image.Height
        Dim offx1, offy1 As Integer
        Dim maxi1 As Double
        Dim echelley1 As Double
        Dim mini2 As Double
        Dim echelley2 As Double
        Dim stdv1 As Double
        Dim mx1 As Double
        Dim sx1 As Double
        Dim mx2 As Double
        Dim sx2 As Double
        Dim vect1() As Double
        Dim X1(,) As Double
        Dim Y1() As Double
        Dim XtX1(,) As Double
        Dim AtR1(,) As Double
        Dim InvXtX1(,) As Double
        Dim Coeff1() As Double
        Dim VectPrime1() As Double
        Dim VectErreur1() As Double
        Dim n, m As Integer
        Dim somme_erreur2, SigmaErreur As Double
        Dim stdv1b As Double
        Dim sx1b As Double
        Dim R2 As Double
        Dim DEBConstante As Integer
        Dim texte As String
        Dim R2aj As Double
        Dim maxi2 As Double
        Dim mini1 As Double
        Dim SigmabR As Double
        Dim ordonnée As Integer

        format1.Alignment = StringAlignment.Center
        format1.LineAlignment = StringAlignment.Center


        Dim Pn As New Pen(Color.Green, 2.0F)
        Dim Zx As Integer = 50
        Dim Zy As Integer = Hi - 70
        ' Example with Wi = 500 and Hi = 400: offx1 = 380 px of x range and offy1 = 180 px of y
        ' range. The y axis tip at Hi - offy1 - 80 is always at 140 px, 10 px above the highest
        ' point (Zy - offy1 = 150).
        offx1 = Wi - Zx - 70  'Mesure en abcisse du graphe
        offy1 = Hi - 220
        g.DrawLine(crayon, Zx, Hi - 70, Wi - 50, Hi - 70) 'Dessin axe des abscisses
        g.DrawLine(crayon, Wi - 55, Hi - 73, Wi - 50, Hi - 70) 'partie haute fleche
        g.DrawLine(crayon, Wi - 55, Hi - 67, Wi - 50, Hi - 70) ' partie basse fleche
        g.DrawLine(crayon, Zx, Hi - 70, Zx, Hi - offy1 - 80) 'Dessin axe des ordonnées partie basse
        g.DrawLine(crayon, Zx - 3, Hi - offy1 - 75, Zx, Hi - offy1 - 80) 'fleche partie gauche
        g.DrawLine(crayon, Zx + 3, Hi - offy1 - 75, Zx, Hi - offy1 - 80) 'fleche partie droite

        ' With no compressors only the empty axes are drawn.
        If Nb_compresseurs = 0 Then Exit Sub
        ReDim X1(Nb_compresseurs - 1, 1) 'X1 = matrice des identifiant + nbre cote
        ReDim Y1(Nb_compresseurs - 1) 'Y1= vect des tension bruit
        ReDim vect1(Nb_compresseurs - 1) 'Vect1= vect des cote
        With reg
            ' tab_cote and Bruit are read from index 1 while the arrays are 0-based. Column 0 of
            ' X1 is fixed at 1 so that the fit has an intercept (Coeff1(0)), and column 1 holds
            ' the characteristic (Coeff1(1), the slope).
            For n = 1 To Nb_compresseurs
                vect1(n - 1) = tab_cote(choixPièce, Choixcote, n)
                Y1(n - 1) = Bruit(n)
                X1(n - 1, 0) = 1
                X1(n - 1, 1) = vect1(n - 1)

            Next n
            stat_des(vect1, sx1, mx1, maxi1, mini1)
            stat_des(Y1, sx1, mx1, maxi2, mini2)


            ' The plot treats mini1 and maxi1 as the low and high ends of the characteristic
            ' range, and mini2 and maxi2 as those of the noise. Equal ends would make the scales
            ' below divide by zero.
            If maxi1 = mini1 Then
                Exit Sub
            End If
            If maxi2 = mini2 Then
                Exit Sub
            End If

            ' Pixels per unit on each axis. Example: characteristic from 2 to 6 over 380 px gives
            ' 95 px per unit, so a value of 4 lands at (4 - 2) * 95 + 50 = 240. Noise from 10 to
            ' 19 over 180 px gives 20 px per unit, so 14 lands at 330 - 80 = 250, since y grows
            ' downward.
            echelley1 = offx1 / (maxi1 - mini1)


            echelley2 = offy1 / (maxi2 - mini2)
            For n = 0 To Nb_compresseurs - 1
                m = Int((vect1(n) - mini1) * echelley1) + Zx
                ordonnée = Zy - Int((Y1(n) - mini2) * echelley2)
                g.FillEllipse(SolidBrushBleu, m - 3, ordonnée - 3, 6, 6)
            Next n


            ' The chain builds (X'X)^-1 X' Y. At this point XtX1 holds only the transposed X1, and
            ' AtR1 first holds X'X, then the matrix that maps Y onto the coefficients.
            XtX1 = Trans(X1)
            AtR1 = MatMult(XtX1, X1)
            InvXtX1 = Inv(AtR1)
            AtR1 = MatMult(InvXtX1, XtX1)

            Coeff1 = MatVectMult(AtR1, Y1)
            ' Fitted values from the coefficients; they are combined with Y1 to give the
            ' per-compressor error vector whose squares are summed below.
            VectPrime1 = MatVectMult(X1, Coeff1)
            VectErreur1 = Add_vect(VectPrime1, Y1, False)
            n = UBound(Y1) ' ici le UBound ne fonctionne pas en cas d'un seul régresseur - Pb lié à Vect1D.
            m = UBound(Coeff1)
            somme_erreur2 = 0
            For q As Integer = 0 To n
                somme_erreur2 = somme_erreur2 + (VectErreur1(q) ^ 2)
            Next q
            ' n is the last index of Y1 (N - 1) and m is 1, so the divisor is N - 2. Example: 10
            ' compressors gives 9 - 1 = 8.
            SigmaErreur = (somme_erreur2) / (n - m)

            InvXtX1 = ScalMult(SigmaErreur, InvXtX1)

            stat_des(Y1, sx1b, stdv1b, mx2, sx2)


            ' Share of the noise variance not left in the residual variance, clamped at 0. R2aj
            ' below uses the spread of the error vector instead and is not clamped.
            R2 = ((stdv1b ^ 2) - SigmaErreur) / (stdv1b ^ 2)
            If R2 < 0 Then R2 = 0
            stat_des(VectErreur1, sx1b, stdv1, mx2, sx2)
            R2aj = ((stdv1b ^ 2) - (stdv1 ^ 2)) / (stdv1b ^ 2)

            SigmabR = Math.Sqrt(SigmaErreur)

            texte = "Equation de la droite : Bruit = "
            texte = texte & Format(Coeff1(0), "0.000") & " + " & Format(Coeff1(1), "0.000") & "* Caract C" & Choixcote
            g.DrawString(texte, police, SolidBrush1, 10, 2, formath)
            texte = "Sigma = " & Format(SigmabR, "0.0000")
            texte = texte & "         R² = " & Format(R2aj, "0.0000")
            texte = texte & "         R²ajus = " & Format(R2, "0.0000")

            g.DrawString(texte, police, SolidBrush1, 10, 22, formath)
            texte = "Régresseur  Coeft        Sigma            t                p          Significatif ?"
            g.DrawString(texte, police, SolidBrushBleu, 10, 50, formath)
            DEBConstante = 72
            n = 0
            texte = "Const"
            g.DrawString(texte, police, SolidBrush1, 10, DEBConstante, formath)
            texte = Format(Coeff1(0), "0.000")
            g.DrawString(texte, police, SolidBrush1, 80, DEBConstante, formath)
            ' Example: a diagonal of 0.04 gives a standard error of 0.2, and a coefficient of 1.5
            ' gives t = |1.5 / 0.2| = 7.5.
            stdv1 = Math.Sqrt(InvXtX1(0, 0)) 'ecart type sur la constante
            texte = Format(stdv1, "0.000")
            g.DrawString(texte, police, SolidBrush1, 150, DEBConstante, formath)
            stdv1 = Math.Abs(Coeff1(0) / stdv1)
            texte = Format(stdv1, "0.000")
            g.DrawString(texte, police, SolidBrush1, 220, DEBConstante, formath)
            ' The t value is tested with Nb_compresseurs - 2 degrees of freedom, the same count
            ' used for the residual variance. The result goes in the p column.
            stdv1 = Student(stdv1, Nb_compresseurs - 2)
            texte = Format(stdv1, "0.000")
            g.DrawString(texte, police, SolidBrush1, 290, DEBConstante, formath)
            ' p below 0.01 shows a red "Très", below 0.05 "OUI", otherwise "NON". A NaN p matches
            ' none of the cases, so the column stays blank.
            Select Case stdv1
                Case Is < 0.01
                    g.DrawString("Très", police, SolidBrushRed, 360, DEBConstante, formath)
                Case Is < 0.05
                    g.DrawString("OUI", police, SolidBrushBleu, 360, DEBConstante, formath)
                Case Is >= 0.05
                    g.DrawString("NON", police, SolidBrush1, 360, DEBConstante, formath)
            End Select
            ' The slope row repeats the constant-row steps 20 px lower, using element (1, 1) of
            ' the covariance matrix.
            DEBConstante = 92
            n = 1
            texte = "Caract C" & Choixcote
            g.DrawString(texte, police, SolidBrush1, 10, DEBConstante, formath)
            texte = Format(Coeff1(n), "0.000")
            g.DrawString(texte, police, SolidBrush1, 80, DEBConstante, formath)
            stdv1 = Math.Sqrt(InvXtX1(n, n)) 'ecart type sur le coefficient
            texte = Format(stdv1, "0.000")
            g.DrawString(texte, police, SolidBrush1, 150, DEBConstante, formath)
            stdv1 = Math.Abs(Coeff1(n) / stdv1)
            texte = Format(stdv1, "0.000")
            g.DrawString(texte, police, SolidBrush1, 220, DEBConstante, formath)
            stdv1 = Student(stdv1, Nb_compresseurs - 2)
            texte = Format(stdv1, "0.000")
            g.DrawString(texte, police, SolidBrush1, 290, DEBConstante, formath)
            Select Case stdv1
                Case Is < 0.01
                    g.DrawString("Très", police, SolidBrushRed, 360, DEBConstante, formath)
                Case Is < 0.05
                    g.DrawString("OUI", police, SolidBrushBleu, 360, DEBConstante, formath)
                Case Is >= 0.05
                    g.DrawString("NON", police, SolidBrush1, 360, DEBConstante, formath)
            End Select

            Dim x1Temp, x2Temp, y1Temp, y2Temp As Double

            ' The line is first evaluated at both ends of the characteristic range.
            x1Temp = mini1
            x2Temp = maxi1


            y1Temp = Coeff1(0) + (x1Temp * Coeff1(1))
            y2Temp = Coeff1(0) + (x2Temp * Coeff1(1))

            ' Coeff1(1)= pente
            If y1Temp < mini2 Or y1Temp > maxi2 Then
                y1Temp = If(y1Temp < mini2, mini2, maxi2)
                x1Temp = (y1Temp - Coeff1(0)) / Coeff1(1)
            End If

            If y2Temp > maxi2 Or y2Temp < mini2 Then
                y2Temp = If(y2Temp > maxi2, maxi2, mini2)
                x2Temp = (y2Temp - Coeff1(0)) / Coeff1(1)
            End If

            Dim x12, x22, y12, y22 As Short

            ' The same scaling as the scatter points, so the line lines up with them.
            x12 = Int((x1Temp - mini1) * echelley1) + Zx

            y12 = Zy - Int((y1Temp - mini2) * echelley2)
            x22 = Int((x2Temp - mini1) * echelley1) + Zx
            y22 = Zy - Int((y2Temp - mini2) * echelley2)


            g.DrawLine(PenRed, x12, y12, x22, y22)
        End With

    End Sub
    Private Sub Image_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Image.Click

    End Sub
End Class
