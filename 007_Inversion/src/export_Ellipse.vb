Imports SourceGrid

Public Class Export_Ellipse
    ''' <summary>
    ''' Builds an 11 by 2 grid with a header row, then parts P1 to P10 in rows 1 to 10, each with an
    ''' unticked checkbox in column 1. export reads column 1 of rows 1 to 10, so these indices must
    ''' stay in step.
    ''' </summary>
    Sub init()
        Grid1.EnableSort = False
        Grid1.Selection.EnableMultiSelection = False

        '--------- Création des pieces ------------


        Dim i As Integer
        With Me.Grid1
            .Redim(11, 2)
            .FixedColumns = 1
            .FixedRows = 1
            .AutoStretchColumnsToFitWidth = True
            .ClipboardMode = ClipboardMode.None


            Grid1(0, 0) = New SourceGrid.Cells.ColumnHeader("Pièces à exporter")
            Me.Grid1(0, 0).ColumnSpan = 2

            For i = 1 To 10
                Grid1(i, 0) = New SourceGrid.Cells.ColumnHeader("Pièce P" & i)
                Grid1(i, 1) = New SourceGrid.Cells.CheckBox()
                Grid1(i, 1).Value = False
            Next

        End With
        Me.Grid1.Columns(0).Width = 100
        Me.Grid1.Columns(1).Width = 20

    End Sub

    ''' <summary>
    ''' Overwrites six_sigma.eli2 on the desktop with these lines in order: VERSION, ENTETE, the
    ''' name row, one data row per compressor, then VARIABLES. It then opens the file in the
    ''' external program.
    ''' </summary>
    Private Sub export()


        Dim k, i, j, iNumVar As Integer

        Dim fPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        IO.Directory.CreateDirectory(fPath) ' sous Mono, le bureau (~/Desktop) peut manquer
        Dim fileName As String = String.Concat(fPath, "\six_sigma.eli2")
        Dim objWriter As New IO.StreamWriter(fileName, False)


        Dim ligne, champ As String

        Try

            objWriter.WriteLine(String.Concat("VERSION", ";", "1.1"))


            ' The result is "ENTETE;;;50;5000;SR".
            objWriter.WriteLine(String.Concat("ENTETE", ";", ";", ";", 50, ";", 5000, ";", "SR"))


            '-----Variables lig 2
            ligne = ""
            ' Names run "P1 C1;P1 C2;..." over the ticked parts. The data loop must walk parts and
            ' cotes in this same order so the columns line up.
            For i = 1 To 10
                If CBool(Grid1(i, 1).Value) Then

                    'Dans une pièce se balader sur ses cotes cp
                    For j = 1 To Nb_cotes(i)
                        champ = "P" & i & " " & "C" & j
                        iNumVar = iNumVar + 1 'Décompte du nombre de variable exportées

                        If ligne = "" Then
                            ligne = champ
                        Else
                            ligne = ligne & ";" & champ
                        End If

                    Next
                End If
            Next
            ' Noise is always the last column. With nothing ticked this line is "TABLEUR;;Bruit",
            ' and each data row also starts with an empty field.
            ligne = String.Concat(ligne, ";", "Bruit")
            objWriter.WriteLine(String.Concat("TABLEUR", ";", ligne))

            'Mettre le bruit comme derniere variable


            For k = 1 To Nb_compresseurs

                '-----data lig 3 et suivantes
                ligne = ""
                For i = 1 To 10
                    If CBool(Grid1(i, 1).Value) Then

                        'Dans une pièce se balader sur ses cotes cp
                        For j = 1 To Nb_cotes(i)
                            ' For example, 12.345 gives "12.35".
                            champ = Format(tab_cote(i, j, k), "0.00")
                            champ = champ.Trim()

                            If ligne = "" Then
                                ligne = champ
                            Else
                                ligne = ligne & ";" & champ
                            End If

                        Next
                    End If
                Next

                'le Bruit
                champ = Format(Bruit(k), "00.0")

                ' Noise is formatted as "00.0", so 7.21 is written "07.2".
                ligne = ligne & ";" & champ
                ligne = ligne.Trim()
                'ecriture de la ligne
                objWriter.WriteLine(String.Concat("TABLEUR", ";", ligne))

            Next


            '-----VARIABLES lig 2
            ligne = iNumVar

            ' This line starts with iNumVar, which counts dimension columns only and not noise,
            ' followed by 14 fields per dimension in name-row order.
            For i = 1 To 10
                If CBool(Grid1(i, 1).Value) Then

                    'Dans une pièce se balader sur ses cotes cp
                    For j = 1 To Nb_cotes(i)

                        ligne = ligne & ";" & "nouvelle"
                        ligne = ligne & ";" & "P" & i & " " & "C" & j
                        ligne = ligne & ";" & -99999 'valeur par défaut
                        ligne = ligne & ";" & 20
                        ligne = ligne & ";" & 1
                        ligne = ligne & ";" & 1

                        ligne = ligne & ";" & -99999 'min par défaut
                        ligne = ligne & ";" & -99999 'max par déaut
                        ligne = ligne & ";" & -99999
                        ligne = ligne & ";" & -99999

                        ligne = ligne & ";" & ""
                        ligne = ligne & ";" & ""
                        ligne = ligne & ";" & "rien"
                        ligne = ligne & ";" & "rien"
                    Next
                End If
            Next
            objWriter.WriteLine(String.Concat("VARIABLES", ";", ligne))
            objWriter.Close() ' le programme lancé ci-dessous lit le fichier entier

            'lancer le programme
            Dim str As String = Application.StartupPath
            Dim pos As String
            ' InStr is 1-based, so Remove keeps the backslash before the folder. "C:\App\SIMDI Six
            ' Sigma\bin" gives "C:\App\". The startup path must contain this folder name.
            pos = InStr(str, "\SIMDI Six Sigma")
            str = str.Remove(pos)
            str = str + "Ixsato\Ellipse II.exe"
            Process.Start(str, """" & fileName & """") ' entre guillemets, sinon les espaces et les \ du chemin se perdent
        Finally
            ' Runs whether writing succeeds or throws, so the file is closed either way.
            objWriter.Dispose()
        End Try


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        export()
    End Sub
End Class
