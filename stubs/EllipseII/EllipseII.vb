' Stands in for the external analysis program that Export_Ellipse launches (a host program this
' machine lacks): reads the file given on its command line and shows what it received.
Module EllipseII
    Sub Main(args() As String)
        Dim texte As String = "Aucun fichier reçu."
        If args.Length > 0 AndAlso Not IO.File.Exists(args(0)) Then
            texte = "Fichier introuvable : " & args(0)
        ElseIf args.Length > 0 Then
            Dim lignes() As String = IO.File.ReadAllLines(args(0))
            texte = "Fichier reçu : " & args(0) & " (" & lignes.Length & " lignes)" & vbCrLf & vbCrLf & String.Join(vbCrLf, lignes)
        End If
        Dim fenêtre As New Form With {.Text = "Ellipse II (remplaçant du programme d'analyse)", .Size = New Size(700, 500)}
        fenêtre.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                               .WordWrap = False, .Dock = DockStyle.Fill, .Text = texte})
        Application.Run(fenêtre)
    End Sub
End Module
