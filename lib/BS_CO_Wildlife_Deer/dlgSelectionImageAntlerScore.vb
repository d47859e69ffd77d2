''' <summary>Picks an (unofficial Boone and Crockett) antler score class, 60 to 200 inches.</summary>
Public Class dlgSelectionImageAntlerScore
    Inherits dlgSelectionImage

    Public Sub New()
        MyBase.New("Select the Antler Score")
    End Sub

    Protected Overrides Function Choices() As List(Of KeyValuePair(Of String, String))
        Dim lobjChoices As New List(Of KeyValuePair(Of String, String))
        ' This loop makes 15 choices (60, 70, … 200). With five buttons per row, the picker shows
        ' three full rows. The bare number is the key and becomes mobjValue.
        For lintScore As Integer = 60 To 200 Step 10
            lobjChoices.Add(New KeyValuePair(Of String, String)(lintScore.ToString, lintScore.ToString & " inches"))
        Next
        Return lobjChoices
    End Function
End Class
