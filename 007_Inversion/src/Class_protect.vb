Imports El_protect
Public Class Class_protect
    Inherits EllipseProtect
    'Gestion des licences par Protection Logicielle
    '/////////////////////////////////////////////

    '---------------------------------------------
    'Toutes les licences
    '---------------------------------------------
    Public Sub testlicence()
        'test de la licence .
        Software = "SIMDI"
        ' CheckLicence receives this form itself. The form is shown only while the check runs and
        ' is hidden again straight afterwards.
        Me.Show()
        Me.CheckLicence(Me)
        Me.Hide()

        ' Read after CheckLicence so the name reflects the licence that was just checked.
        NomClient = licenceName
    End Sub

    Public Sub nouvelle_licence(ByVal username As String, ByVal password As String)
        ' On vérifie la nouvelle licence
        Dim CS As Dictionary(Of String, String)

        CS = CFRCompliance.LoggedWatcher.Instance.GetLicenceSettings
        ' Only the encrypted form of the password is written into the licence settings.
        Dim epwd As String = Crypt.EncryptString(password)
        CS.Item("Password") = epwd
        CS.Item("Username") = username

        CFRCompliance.LoggedWatcher.Instance.SetLicenceSettings(CS)

        ' The new credentials are checked at once, against the settings just saved.
        testlicence()

    End Sub
    Public Sub supprime_licence()
    End Sub

    Public Sub affichemsg(ByVal message As String, ByVal titre As String)
        MsgBox(message, MsgBoxStyle.Information, titre)
    End Sub

    Public Overrides Sub LicenceRecognized()
        'utiliser les variables :
        ' public licenceName   : le nom de code name inscrit de la licence
        ' public maxComputers  : le nombre maximum d'accés possible
        'public  daysLeft     : le nombre de jours restant (hors accès serveur 0 = illimité)
        ' public licence_left = nombre de licence restantes (-1 = illimité sur le serveur
        'public expiration_date en text
        Cherche_les_extremes.Text = "SIMDI SIX SIGMA - " & licenceName
        Me.Name = licenceName 'nom donné au produit
        ' Clearing Demo here unlocks both selection lists in the correlation form.
        Demo = False
        If licenceLocale Then
            If Not licenceLocaleFast Then
                affichemsg("Licence Locale " & daysLeft & "j " & hoursLeft & "h restantes pour vous connecter. ", "Licence Ixsato")

            End If
            Fen_installation.Label_licence.Text = "Licence Locale (" & daysLeft & " j " & hoursLeft & " h) "

        Else
            If licence_left = -1 Then
                Fen_installation.Label_licence.Text = "Licence reconnue " & expiration_date
            Else
                Fen_installation.Label_licence.Text = "Licence reconnue " & expiration_date & " Licences restantes :" & licence_left
            End If
        End If


    End Sub
End Class
