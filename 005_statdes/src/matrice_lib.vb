Module Matrice_Lib

    Public Function Add(ByRef M1(,) As Double, ByRef M2(,) As Double, Optional ByVal Addition As Boolean = True) As Double(,)

        Dim I, J, L1, C1 As Integer
        Dim M3(,) As Double

        L1 = UBound(M1, 1) : C1 = UBound(M1, 2)
        ' On a size mismatch M1 itself is returned, not a new matrix.
        If Not ((L1 = UBound(M2, 1)) And (C1 = UBound(M2, 2))) Then
            Add = M1
        Else
            ReDim M3(L1, C1)
            For I = 0 To L1
                For J = 0 To C1
                    If Addition Then M3(I, J) = M1(I, J) + M2(I, J) Else M3(I, J) = M1(I, J) - M2(I, J)
                Next J
            Next I
            Add = M3
        End If

    End Function

    Public Function Add_vect(ByRef M1() As Double, ByRef M2() As Double, Optional ByVal Addition As Boolean = True) As Double()

        ' Addition ou soustraction de vecteurs colonnes.

        Dim I, L1, L2 As Integer
        Dim M3() As Double

        L1 = UBound(M1, 1) : L2 = UBound(M2, 1)
        ' On a length mismatch M1 itself is returned.
        If Not (L1 = L2) Then
            Add_vect = M1
        Else
            ReDim M3(L1)
            For I = 0 To L1
                If Addition Then M3(I) = M1(I) + M2(I) Else M3(I) = M1(I) - M2(I)
            Next I
            Add_vect = M3
        End If

    End Function

    Public Function Det(ByRef M(,) As Double, Optional ByVal Methode As Short = 1) As Double

        'Cette fonction calcule le dterminant de la matrice M
        ' Si Methode = 1 (dfaut), le dterminant est calcul par
        ' la mthode du pivot de Gauss et ne ncessite pas l'appel de
        ' la fonction recursive. C'est la mthode la plus rapide.
        ' Si Methode = 2, on utilise la mthode standard pour les utilisateurs
        ' de calculatrices : c'est une fonction recursive.
        ' Elle appelle la fonction Rm.

        Dim I, N, Signe As Short
        Dim S As Double
        Dim M1(,) As Double

        N = UBound(M, 1)
        If Not (N = UBound(M, 2)) Then Exit Function

        If Methode = 1 Then
            ' Coef from RGauss is the determinant. A non-square M returns 0.
            M1 = RGauss(M, S, False)
        Else
            If N = 0 Then
                S = M(0, 0)
            Else
                ' Expansion along column 0 with signs +, -, +. Zero entries are skipped. Each
                ' minor is taken with method 1.
                S = 0 : Signe = -1
                For I = 0 To N
                    Signe = -Signe
                    If Not (M(I, 0) = 0) Then
                        M1 = Rm(M, I, 0)
                        S = S + Signe * M(I, 0) * Det(M1, 1)
                    End If
                Next I
            End If
        End If

        Det = S

    End Function

    ''' <summary>
    ''' Works on a copy, so the caller's M is unchanged. Coef ends as the product of the pivots,
    ''' with its sign flipped at each row swap. For a square matrix of full rank this is the
    ''' determinant.
    ''' </summary>
    Public Function RGauss(ByRef M(,) As Double, ByRef Coef As Double, Optional ByVal Reduit As Boolean = False) As Double(,)

        'Pour une matrice M(i, j), transforme Coef et la matrice M en
        ' Coef fois la forme diagonale de M et de son dtrerminant.
        ' Version amliore de la fonction Rang.
        ' La mthode est dite du "pivot de Gauss".
        ' Si l'on dsire ensuite rduire la matrice diagonale
        ' pour la rendre gale  la matrice unit, on passe l'argument
        ' Reduit  True.
        ' La matrice M doit tre une matrice carre : il faut vrifier
        ' les arguments avant l'appel de la procdure.

        Dim N, C, I, J As Short
        Dim M1(,) As Double
        Dim M2(,) As Short
        Dim K, L1, L2 As Short

        N = UBound(M, 1) : C = UBound(M, 2)

        ReDim M1(N, C)
        For I = 0 To N
            For J = 0 To C
                M1(I, J) = M(I, J)
            Next J
        Next I

        ' Each row records one pivot: its row in column 0 and its column in column 1.
        ReDim M2(C, 1)
        For J = 0 To C
            M2(J, 0) = 0
        Next J

        ' L1 starts at -1 meaning no pivot yet, and ends as the index of the last pivot found.
        Coef = 1 : L2 = 0 : K = 0 : L1 = -1 'L2 et L1 ligne (de 0  N): K et L colonne
        While True
            Do
                ' Only an exact zero counts as empty. If the whole column is zero from row L2
                ' down, the search moves to the next column.
                For I = L2 To N
                    If Not (M1(I, K) = 0) Then
                        If Not (I = L2) Then
                            ' Swapping two rows changes the sign of the determinant.
                            Coef = -Coef : OpElem(M1, 2, I, L2, 1)
                        End If
                        If Not M1(L2, K) = 1 Then
                            'Le pivot n'est pas normalis.
                            Coef = Coef * M1(L2, K)
                            OpElem(M1, 1, L2, 0, 1 / M1(L2, K))
                        End If
                        L1 = L1 + 1 : M2(L1, 0) = L2 : M2(L1, 1) = K
                        Exit Do
                    End If
                Next I
                'Si on passe directement  K = K + 1 la fin de boucle n'est pas teste : K peut tre > C 
                K = K + 1
                If K > C Then Exit While
            Loop
            ' Clears the column below the pivot.
            For I = L2 + 1 To N
                If Not (M1(I, K) = 0) Then
                    OpElem(M1, 3, I, L2, -M1(I, K))
                End If
            Next I
            L2 = L2 + 1 : K = K + 1
            If L2 > N Or K > C Then Exit While
        End While

        If Reduit Then
            ' Goes back from the last pivot and clears the entries above each pivot, which gives
            ' the reduced form.
            For I = L1 To 0 Step -1
                For J = M2(I, 0) - 1 To 0 Step -1
                    If Not (M1(J, M2(I, 1)) = 0) Then OpElem(M1, 3, J, M2(I, 0), -M1(J, M2(I, 1)))
                Next J
            Next I

        End If

        ' Fewer pivots than rows means the matrix is singular, so the determinant is zero.
        If L1 < N Then Coef = 0

        RGauss = M1

    End Function

    Public Function Inv(ByRef M(,) As Double) As Double(,)

        'Cette fonction calcule l'inverse de la matrice M(,).
        ' Cas particulier de la fonction RGauss pour le calcul de l'inverse
        ' d'une matrice carre : plus rapide que la fonction Inv originale.
        ' Elle fait appel aux fonctions OpElem et RGauss.

        Dim I, J, N As Short
        Dim Except As Double
        Dim MT2(,), MT1(,) As Double

        Inv = M
        N = UBound(M, 1)
        If Not (N = UBound(M, 2)) Then Exit Function
        ' Augmented matrix [M | I] with 2N+2 columns. After reduction the right half holds the
        ' inverse.
        ReDim MT2(N, 2 * N + 1)
        For I = 0 To N
            For J = 0 To N
                MT2(I, J) = M(I, J)
                If (I = J) Then MT2(I, J + N + 1) _
                = 1 Else MT2(I, J + N + 1) = 0
            Next J
        Next I
        '
        'Calcul de la forme rduite.
        MT2 = RGauss(MT2, Except, True)
        ' Si la matrice est singulire, ni l'adjointe ni le dterminant ne sont
        ' calculs : sur certains compilateurs, il y a parfois un message derreur
        ' lexcution. Le mieux est de contrler lobservation sur Coef, S
        ' la valeur annule est zro.
        ' Test de colinarit.
        If MT2(N, N) <> 0 Then
            ' Only reached when the left half reduced to the identity. A singular matrix leaves a
            ' zero last row there and returns M itself.
            ReDim MT1(N, N)
            For I = 0 To N
                For J = 0 To N
                    MT1(I, J) = MT2(I, J + N + 1)
                Next J
            Next I

        Else : Exit Function
        End If
        'Fin du test.
        Inv = MT1

    End Function

    Public Function MatMult(ByRef M1(,) As Double, ByRef M2(,) As Double) As Double(,)

        Dim C1 As Short
        Dim I, J, K, L1, C2 As Short
        Dim MT1(,) As Double

        MatMult = M1
        C1 = UBound(M1, 2)
        ' Needs columns of M1 = rows of M2, else M1 is returned. Example: upper bounds (1,2) by
        ' (2,3) give (1,3), which is 2x4.
        If Not (C1 = UBound(M2, 1)) Then Exit Function

        L1 = UBound(M1, 1) : C2 = UBound(M2, 2)
        ReDim MT1(L1, C2)
        For I = 0 To L1
            For J = 0 To C2
                MT1(I, J) = 0
                For K = 0 To C1
                    MT1(I, J) = MT1(I, J) + (M1(I, K) * M2(K, J))
                Next K
            Next J
        Next I

        MatMult = MT1

    End Function

    Public Function MatVectMult(ByRef M1(,) As Double, ByRef V2() As Double) As Double()

        'Effectue le produit de la matrice M par le vecteur colonne V
        ' et retourne un vecteur.

        Dim C1 As Short
        Dim I, J, L1, C2 As Short
        Dim MT1() As Double

        C1 = UBound(M1, 2) : C2 = UBound(V2, 1)
        ' On a size mismatch V2 is returned.
        If Not (C1 = C2) Then
            MatVectMult = V2
        Else
            L1 = UBound(M1, 1) : C2 = UBound(V2, 1)
            ReDim MT1(L1)
            For I = 0 To L1
                MT1(I) = 0
                For J = 0 To C2
                    MT1(I) = MT1(I) + M1(I, J) * V2(J)
                Next J
            Next I
            MatVectMult = MT1
        End If

    End Function

    Public Sub OpElem(ByRef M(,) As Double, ByVal Op As Short, ByVal L1 As Short, Optional ByVal L2 As Short = 0, Optional ByVal s As Double = 1)

        Dim M1 As Double
        Dim N, C, I As Short

        N = UBound(M, 1) : C = UBound(M, 2)

        ' And binds tighter than Or, so L2 is checked only for Op > 0. Any other Op leaves M
        ' unchanged.
        If L1 < 0 Or L1 > N Or Op > 0 And (L2 < 0 Or L2 > N) Then Exit Sub
        For I = 0 To C
            Select Case Op
                Case 1
                    'Op=1 => multiplication d'une ligne par un scalaire;
                    'L1 et s sont passs en argument de la procdure.
                    M(L1, I) = s * M(L1, I)

                Case 2
                    'Op=2 => change L1 et L2
                    M1 = M(L1, I) : M(L1, I) = M(L2, I) : M(L2, I) = M1

                Case 3
                    ' Op=3 => ajoute s = M(i,k) = Coef fois la ligne L2 la ligne L1;
                    ' L1, L2 et s sont passs en argument de la procdure.
                    M(L1, I) = M(L1, I) + s * M(L2, I)
            End Select
        Next I

    End Sub

    Public Function Rm(ByRef M(,) As Double, ByVal Ligne As Short, ByVal Colonne As Short) As Double(,)

        'Retourne une copie de la matrice M dont on a supprim lune des lignes.
        'et une des colonnes.
        Dim T(,) As Double
        Dim LIN, N, C, I, J, K As Short

        Rm = M
        N = UBound(M, 1) : C = UBound(M, 2)
        ' Bad indices or a single row or column return M itself.
        If Ligne < 0 Or Ligne > N Or Colonne < 0 Or Colonne > C Or N = 0 Or C = 0 Then
            Exit Function
        End If
        ' LIN and K become 1 once past the removed row or column, so later reads shift by one.
        ' Example: without row 1 and column 0, T(1, j) = M(2, j+1).
        ReDim T(N - 1, C - 1) : LIN = 0
        For I = 0 To N - 1
            If I = Ligne Then LIN = 1
            K = 0
            For J = 0 To C - 1
                If J = Colonne Then K = 1
                T(I, J) = M(I + LIN, J + K)
            Next J
        Next I
        Rm = T

    End Function

    Public Function ScalMult(ByVal s As Double, ByRef M(,) As Double) As Double(,)

        'Effectue le produit de la matrice M par le scalaire
        Dim I, N, J, C As Short
        Dim M2(,) As Double
        N = UBound(M, 1) : C = UBound(M, 2)
        ReDim M2(N, C)
        For I = 0 To N
            For J = 0 To C
                M2(I, J) = s * M(I, J)
            Next J
        Next I
        Return M2

    End Function

    Public Function Tr(ByRef M(,) As Double) As Double

        Dim S As Double
        Dim I, N As Short

        N = UBound(M, 1)
        ' A non-square M returns 0.
        If Not (N = UBound(M, 2)) Then Exit Function
        S = 0
        For I = 0 To N
            S = S + M(I, I)
        Next I
        Tr = S

    End Function

    Public Function Trans(ByRef M(,) As Double) As Double(,)

        Dim I, J, N, C As Short
        Dim M2(,) As Double

        N = UBound(M, 1) : C = UBound(M, 2)
        ReDim M2(C, N)
        For I = 0 To N
            For J = 0 To C
                M2(J, I) = M(I, J)
            Next J
        Next I

        Trans = M2

    End Function

    Public Function Fact(ByVal N As Short) As Integer

        ' Calcule la factorielle du nombre N.

        Dim I As Short
        Dim S As Integer

        ' N of 0 or less gives 1. 12! = 479001600 fits in Integer; 13! does not.
        S = 1
        For I = 1 To N
            S = S * I
        Next I

        Return S

    End Function

    Public Function Max(ByVal x As Double, ByVal y As Double) As Double

        ' Retourne le plus grand des deux nombres rels x et y

        Return System.Math.Max(x, y)

    End Function

    Public Function Min(ByVal x As Double, ByVal y As Double) As Double

        ' Retourne le plus petit des deux nombres rels x et y

        Return System.Math.Min(x, y)

    End Function

End Module
