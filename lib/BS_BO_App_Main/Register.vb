''' <summary>
''' Client of the licence web service's registration of a user for a product.
''' </summary>
Public Class Register
    Public mbolProduct_Purchase As Boolean
    Public mintProduct_TrialNoDays As Integer
    Public mstrProduct_GUID As String = ""
    Public mstrProduct_Type As String = ""
    Public mstrWebSite_UserID As String = ""

    Public Event PostMessage(ByVal vobjSender As Object, ByVal vstrMessage As String, ByVal vintTab As Integer)

    Public Function Execute() As Boolean
        Throw New NotImplementedException("Licence: product activation, purchase, registration (and the licence-server stand-in)")
    End Function
End Class
