''' <summary>
''' Fits an ordinary least-squares regression of the Bruit series on an optional constant and the
''' active tab_cote columns, then shows the result. Each activation or visibility change rebuilds
''' the design matrix M and response Y, solves the normal equations, and stores coefficients, their
''' covariance, S, R² and adjusted R² in the form's fields. Refreshing the image control then runs
''' image_Paint, which reads those fields to draw the fitted equation and fill Grille with standard
''' errors, t values, p-values and significance labels. The fit must run before painting because
''' painting only reads the stored results.
''' </summary>
Public Class regress_dess
    Dim M(,) As Double
    Dim Y() As Double
    Dim coeft() As Double
    Dim prédiction() As Double
    Dim résidus() As Double
    Dim var_coeft(,) As Double

    Dim sigmaR As Double
    Dim R2 As Double
    Dim R2aj As Double
    ''' <summary>
    ''' Set once when the form is created. Because closing only hides the form, later fits keep this
    ''' observation count even if Nb_compresseurs changes.
    ''' </summary>
    Dim total As Int16 = Nb_compresseurs
    Friend WithEvents ControllerPerso As New SourceGrid.Cells.Controllers.CustomEvents
    Dim red As New SourceGrid.Cells.Views.Cell
    Dim Yellow As New SourceGrid.Cells.Views.Cell
    Dim green As New SourceGrid.Cells.Views.Cell
    Dim gris As New SourceGrid.Cells.Views.Cell
    Dim cyan As New SourceGrid.Cells.Views.Cell
    Dim textediteur As New SourceGrid.Cells.Editors.TextBox(GetType(String))
    Dim doubleediteur As New SourceGrid.Cells.Editors.TextBoxNumeric(GetType(Double))

    Private Sub regress_dess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        red.BackColor = Color.LightSalmon
        red.TextAlignment = DevAge.Drawing.ContentAlignment.MiddleCenter

        Yellow.BackColor = Color.LightYellow
        Yellow.TextAlignment = DevAge.Drawing.ContentAlignment.MiddleCenter

        green.BackColor = Color.LightGreen
        green.TextAlignment = DevAge.Drawing.ContentAlignment.MiddleCenter

        gris.BackColor = Color.LightSlateGray
        gris.TextAlignment = DevAge.Drawing.ContentAlignment.MiddleCenter

        cyan.BackColor = Color.LightCyan
        cyan.TextAlignment = DevAge.Drawing.ContentAlignment.MiddleCenter


        With Grille
        End With

    End Sub

    Private Sub regress_dess_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.VisibleChanged

        ' M has one row per observation and reg.nb columns. reg.nb must equal the constant column,
        ' if present, plus the number of active variables, or the filling loop below runs past M's
        ' bounds.
        ReDim M(total - 1, reg.nb - 1), Y(total - 1)
        ReDim reg.Chain(reg.nb - 1)

        Dim it, i As Integer
        Dim indice As Integer = 0
        Dim X_moins_moy_2 As Double
        Dim moyenne As Double
        Dim ecart As Double
        Dim mini As Double
        Dim maxi As Double
        ' With a constant, column 0 is all ones and variable columns start at 1. Otherwise they
        ' start at 0.
        If reg.constante Then
            For it = 0 To total - 1
                M(it, 0) = 1
            Next
            reg.Chain(0) = "constante"
            indice = 1 ' 2ème indice de la future matrice M
        End If

        ' indice advances only for active variables, so M's columns stay contiguous and line up
        ' with reg.Chain labels. For example, with a constant and two active variables, those
        ' variables go to columns 1 and 2.
        For i = 1 To UBound(tabl)
            If reg.numX(i + 1) Then ' on vérifie si la variable P i C i est active
                For it = 0 To total - 1
                    M(it, indice) = tab_cote(tabl(i).p, tabl(i).c, it + 1)
                Next
                reg.Chain(indice) = "P" & tabl(i).p & " C" & tabl(i).c
                indice += 1 ' indice monte donc de +1 dès que l'on considère une variable active
            End If
        Next

        For it = 0 To total - 1  ' notre vecteur-mesures Y est tout simplement le VECTEUR BRUIT
            Y(it) = Bruit(it + 1)
        Next


        'Determination des moindres carrés
        Dim tM(,) As Double
        Dim tMM(,) As Double
        Dim tMI(,) As Double

        ' Solves the normal equations: coeft = (MᵀM)⁻¹ Mᵀ Y. tMI, the inverse of MᵀM, is kept
        ' because it also scales the coefficient covariance. tMM is then reused for the product
        ' (MᵀM)⁻¹Mᵀ.
        tM = Trans(M)
        tMM = MatMult(tM, M)
        tMI = Inv(tMM)
        tMM = MatMult(tMI, tM)
        coeft = MatVectMult(tMM, Y) ' estimation des coefficients

        'Calcul des prédictions et des résidus
        prédiction = MatVectMult(M, coeft)
        résidus = Add_vect(prédiction, Y, False)

        ' j is n−1 and k is p−1, so j−k equals n−p, the residual degrees of freedom. For example,
        ' 10 observations and 3 coefficients give a divisor of 7.
        Dim j As Integer = UBound(Y)
        Dim k As Integer = UBound(coeft)

        Dim sigmabr As Double
        sigmabr = 0
        For it = 0 To j
            sigmabr += résidus(it) ^ 2
        Next

        Dim sigma2 As Double
        sigma2 = sigmabr / (j - k)


        'Calcul de la variance des coefficients
        var_coeft = ScalMult(sigma2, tMI)


        math_stat.Math_stat.stat_des(Y, moyenne, ecart, mini, maxi)
        ' Adjusted R² is 1 − σ²/s_Y², clamped at zero. For example, ecart = 2 and sigma2 = 1 give
        ' (4−1)/4 = 0.75.
        R2aj = ((ecart ^ 2) - sigma2) / ecart ^ 2 ' coefficient de détermination corrigé
        If R2aj < 0 Then R2aj = 0

        ' The residuals' spread is written into X_moins_moy_2, so ecart still holds Y's spread
        ' from the previous call. R² then compares the two squared spreads.
        math_stat.Math_stat.stat_des(résidus, moyenne, X_moins_moy_2, mini, maxi)
        R2 = ((ecart ^ 2) - (X_moins_moy_2 ^ 2)) / ecart ^ 2 ' coefficient de détermination non corrigé

        sigmaR = Math.Sqrt(sigma2)

        ' Forces image_Paint to run, which redraws the equation and rebuilds the grid from the
        ' values just computed.
        image.Refresh()

    End Sub

    Private Sub image_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles image.Paint
        Dim Graph As Graphics = e.Graphics
        Dim font As New Font("Arial", 10)
        Dim font2 As New Font("Arial", 9)
        Dim font3 As New Font("Arial", 12, FontStyle.Bold)
        Dim noir As New SolidBrush(Color.Black)
        Dim SolidBrush1 As New SolidBrush(Color.Red)
        Dim SolidBrush2 As New SolidBrush(Color.Blue)
        Dim formatTexte As New StringFormat
        Dim format2 As New StringFormat
        Dim PenBlue As New Pen(Color.Blue)
        Dim PenGreen As New Pen(Color.Green)
        Dim PenRed As New Pen(Color.Red)
        Dim PenBlack As New Pen(Color.Black)
        Dim w As Integer
        Dim h As Integer

        w = image.Width
        h = image.Height

        Dim it As Integer
        Dim t, st As Integer
        Dim T_student As Double ' le t de Student

        Dim texte As String = ""

        ' The constant term is printed without a label. Every other term is followed by its
        ' reg.Chain name.
        For it = 0 To reg.nb - 1
            If reg.constante And it = 0 Then
                texte = texte & " + " & Format(coeft(it), "0.000")
            Else
                texte = texte & " + " & Format(coeft(it), "0.000") & reg.Chain(it)
            End If
        Next
        Graph.DrawString(texte, font2, noir, New Rectangle(5, 10, w - 10, 40), formatTexte)

        texte = "S = " & Format(sigmaR, "0.00000") & "     R² = " & Format(R2, "0.00") & "    R²Ajusté = " & Format(R2aj, "0.00")
        Graph.DrawString(texte, font2, noir, 5, 60, formatTexte)


        With Grille
            ' One header row plus one row per coefficient, and six columns. Column widths split
            ' the grid's width evenly.
            .Redim(reg.nb + 1, 6)
            Dim wc As Integer = .Width
            For it = 0 To 5
                Grille(0, it) = New SourceGrid.Cells.ColumnHeader
                Grille(0, it).View.TextAlignment = DevAge.Drawing.ContentAlignment.MiddleCenter
                .Columns(it).Width = CInt(((wc - 1) / 6) - 1)
            Next
            For it = 0 To .RowsCount - 1
                Grille(it, 0) = New SourceGrid.Cells.RowHeader
            Next


            ' Every data cell starts with the yellow view. Column 5 is restyled below according to
            ' the p-value.
            For it = 1 To .RowsCount - 1
                For st = 1 To 5 ' on remplit de cellules "grises"
                    Grille(it, st) = New SourceGrid.Cells.Cell
                    Grille(it, st).View = Yellow
                Next
            Next

            Grille(0, 0).Value = "Prédicteurs"
            Grille(0, 1).Value = "Coefficient"
            Grille(0, 2).Value = "S coeft"
            Grille(0, 3).Value = "t"
            Grille(0, 4).Value = "ps"
            Grille(0, 5).Value = "Significatif ?"

            For t = 0 To reg.nb - 1
                Grille(t + 1, 0).Value = reg.Chain(t)
                Grille(t + 1, 1).Value = Format(coeft(t), "0.0000")
                Grille(t + 1, 2).Value = Format(Math.Sqrt(var_coeft(t, t)), "0.0000")
                ' The t statistic is the absolute coefficient divided by its standard error, the
                ' square root of the covariance diagonal.
                T_student = Math.Abs((coeft(t) / Math.Sqrt(var_coeft(t, t))))
                Grille(t + 1, 3).Value = Format(T_student, "0.00")
                Dim Student_Pval As Double
                ' The p-value uses n − p degrees of freedom, the same divisor used for sigma2.
                Student_Pval = math_stat.Math_stat.Student(T_student, total - reg.nb)
                Grille(t + 1, 4).Value = Format(Student_Pval, "0.0000")
                ' Thresholds: below 0.01 is labelled "très" (green), below 0.05 "Oui" (cyan), and
                ' anything else "Non" (red). For example, a p-value of 0.03 gives "Oui" on cyan.
                Select Case Student_Pval
                    Case Is < 0.01
                        Grille(t + 1, 5).Value = "très"
                        Grille(t + 1, 5).View = green
                    Case Is < 0.05
                        Grille(t + 1, 5).Value = "Oui"
                        Grille(t + 1, 5).View = cyan
                    Case Is >= 0.05
                        Grille(t + 1, 5).Value = "Non"
                        Grille(t + 1, 5).View = red
                End Select
            Next

        End With

    End Sub

    ''' <summary>
    ''' Closing only hides the window, so the same instance is reused and the fit is recomputed on
    ''' each activation or showing (without a window manager, Mono raises no Activated).
    ''' </summary>
    Private Sub regress_dess_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub Grille_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
