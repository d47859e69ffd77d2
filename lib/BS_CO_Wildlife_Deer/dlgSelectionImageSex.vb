''' <summary>Picks the sex (group) of the deer seen, as the image loaders list them.</summary>
Public Class dlgSelectionImageSex
    Inherits dlgSelectionImage

    Public Sub New()
        MyBase.New("Select the Sex")
    End Sub

    Protected Overrides Function Choices() As List(Of KeyValuePair(Of String, String))
        Dim lobjChoices As New List(Of KeyValuePair(Of String, String))
        For Each lstrSex As String In New String() {"Bucks", "Does", "Fawns", "Quality Bucks", "Unidentifieds"}
            lobjChoices.Add(New KeyValuePair(Of String, String)(lstrSex, Nothing))
        Next
        Return lobjChoices
    End Function
End Class
