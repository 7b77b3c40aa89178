''' <summary>
''' Charte graphique commune aux contrôles de la suite : la famille de police des textes dessinés.
''' </summary>
Public Class Design
    Public font As String = "Arial"
End Class
