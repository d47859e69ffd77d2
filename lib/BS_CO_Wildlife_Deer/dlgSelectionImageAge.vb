''' <summary>
''' Picks an estimated age from CODE_STANDARD_ESTIMATEDAGE. With mbolGender_Buck False (does) the
''' fawn age is left out: a fawn is entered under its own sex, and the loaders refuse a fawn older
''' than 1.
''' </summary>
Public Class dlgSelectionImageAge
    Inherits dlgSelectionImage

    Public mbolGender_Buck As Boolean = True

    Public Sub New()
        MyBase.New("Select the Estimated Age")
    End Sub

    Protected Overrides Function Choices() As List(Of KeyValuePair(Of String, String))
        Dim lobjChoices As New List(Of KeyValuePair(Of String, String))
        Dim lobjAges As New TBL_CODE_STANDARD_ESTIMATEDAGE
        lobjAges.Populate(Nothing)
        For Each lrowAge As DS_CODE_STANDARD_ESTIMATEDAGE.CODE_STANDARD_ESTIMATEDAGERow In lobjAges.DataSet.CODE_STANDARD_ESTIMATEDAGE.Rows
            If mbolGender_Buck OrElse CDbl(lrowAge.AGE) >= 1 Then
                lobjChoices.Add(New KeyValuePair(Of String, String)(lrowAge.CODE_DESC.ToString.Trim, lrowAge.CODE_DESC_LONG.ToString.Trim))
            End If
        Next
        Return lobjChoices
    End Function
End Class
