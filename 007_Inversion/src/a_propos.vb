''' <summary>
''' Closes itself as soon as the aprop control raises its Click event.
''' </summary>
Public Class a_propos
    Private Sub aprop_Click(sender As Object, e As EventArgs) Handles aprop.Click

        Me.Close()

    End Sub
End Class
