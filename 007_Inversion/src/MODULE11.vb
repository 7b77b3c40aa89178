''' <summary>
''' Données communes du programme : chemins, produits (compresseurs), pièces, caractéristiques,
''' bruit, état de l'exercice et régression.
''' </summary>
Module MODULE11
    Structure chemins
        Dim path_installation As String
        Dim path_data As String
    End Structure
    Public projet As chemins

    Structure regression
        Dim nb As Integer ' nombre de colonnes de la régression (constante comprise)
        Dim constante As Boolean
        Dim Chain() As String ' nom de chaque colonne
        Dim numX() As Boolean ' numX(i + 1) : la caractéristique tabl(i) est retenue
    End Structure
    Public reg As regression

    Structure caractéristique
        Dim p As Short ' pièce
        Dim c As Short ' caractéristique (cote) de la pièce
    End Structure
    Public tabl() As caractéristique

    Public Nb_compresseurs As Short = 40 ' les 40 lignes de la grille de l'étape 1
    Public nb_pièces As Short ' au plus 10 (P1 à P10 dans Export_Ellipse)
    Public Const max_cotes As Short = 5
    Public Nb_cotes(10) As Short
    Public tab_cote(10, max_cotes, 40) As Double ' (pièce, cote, produit), indices depuis 1
    Public Bruit(40) As Double ' bruit de chaque produit en dB

    Public Demo As Boolean = True
    Public NomClient As String
    Public Niveau1OK, Niveau2OK, CorrélationOK As Boolean
    Public Nombre As Short ' nombre de produits retenus
    Public ValidPro(40) As Boolean
    Public choixPièce, Choixcote As Short
    Public complex As Short = 1 ' nombre de caractéristiques cachées qui font le bruit

    ' Tirage caché : valeur nominale et dispersion de chaque cote, caractéristiques causes du bruit.
    Dim nominal(10, max_cotes), écart(10, max_cotes) As Double
    Dim cause_pièce(), cause_cote() As Short
    Dim dispersion(40) As Double ' dispersion propre de chaque produit
    Const bruit_nominal As Double = 60

    Sub Main()
        Application.Run(Cherche_les_extremes)
    End Sub

    ''' <summary>
    ''' Tire un nouveau lot de produits : les cotes autour de leur nominal, les causes cachées
    ''' (complex) et le bruit de chaque produit.
    ''' </summary>
    Sub Init()
        Dim p, c, k, produit As Short
        nb_pièces = 6
        For p = 1 To nb_pièces
            Nb_cotes(p) = 3 + (p Mod 3)
            For c = 1 To Nb_cotes(p)
                nominal(p, c) = Math.Round(math_stat.Math_stat.uniforme_intervalle(5, 50), 1)
                écart(p, c) = nominal(p, c) / 100
                For produit = 1 To Nb_compresseurs
                    tab_cote(p, c, produit) = nominal(p, c) + math_stat.Math_stat.gauss(écart(p, c))
                Next
            Next
        Next
        ReDim cause_pièce(complex), cause_cote(complex)
        For k = 1 To complex
            Do
                p = CShort(Int(math_stat.Math_stat.uniforme_intervalle(1, nb_pièces + 1)))
                c = CShort(Int(math_stat.Math_stat.uniforme_intervalle(1, Nb_cotes(p) + 1)))
            Loop Until p <= nb_pièces And c <= Nb_cotes(p) And Not Enumerable.Range(1, k - 1).Any(Function(j) cause_pièce(j) = p And cause_cote(j) = c)
            cause_pièce(k) = p
            cause_cote(k) = c
        Next
        For produit = 1 To Nb_compresseurs
            dispersion(produit) = math_stat.Math_stat.gauss(1.5)
            Bruit(produit) = bruit_produit(produit)
        Next
    End Sub

    ' Bruit du produit d'après ses cotes ; avec donneur, la pièce (ou sa seule cote si cote > 0) est celle du produit donneur.
    Function bruit_produit(ByVal produit As Short, Optional ByVal donneur As Short = 0, Optional ByVal pièce As Short = 0, Optional ByVal cote As Short = 0) As Double
        Dim k, source As Short
        bruit_produit = bruit_nominal + dispersion(produit)
        For k = 1 To UBound(cause_pièce)
            source = produit
            If donneur > 0 And cause_pièce(k) = pièce And (cote = 0 Or cause_cote(k) = cote) Then source = donneur
            ' Chaque cause pèse 4 dB, puis 2, puis 1,3... par écart-type de sa cote.
            bruit_produit += 4 / k * (tab_cote(cause_pièce(k), cause_cote(k), source) - nominal(cause_pièce(k), cause_cote(k))) / écart(cause_pièce(k), cause_cote(k))
        Next
    End Function
End Module

' Types déclarés par Correlation (MX, Ty, Coef), sans usage au-delà de la déclaration.
Class Matrice
End Class
Class Vecteur
End Class
