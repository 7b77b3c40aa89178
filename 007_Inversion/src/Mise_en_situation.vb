''' <summary>
''' Le scénario de l'exercice ; les textes viennent de la partie concepteur.
''' </summary>
Public Class Mise_en_situation
    Private Sub ok_Click(sender As Object, e As EventArgs) Handles ok.Click
        Me.Close()
    End Sub
End Class
