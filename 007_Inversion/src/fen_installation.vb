''' <summary>
''' Passes the typed user name and password to Class_protect.nouvelle_licence, and has a separate
''' handler that calls Class_protect.supprime_licence.
''' </summary>
Public Class Fen_installation
    Private Sub Button_new_Click(sender As Object, e As EventArgs) Handles Button_new.Click
        Dim user As String = UserTxtBox.Text()
        Dim pwd As String = PwdTxtBox.Text()

        ' Both values go through exactly as typed; nothing here trims them or checks them for
        ' being empty.
        Class_protect.nouvelle_licence(user, pwd)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

        Class_protect.supprime_licence()

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
