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

    ''' <summary>
    ''' Asks the service to register mstrWebSite_UserID for mstrProduct_GUID (a purchase or not,
    ''' with its trial days) and posts its message. A grant takes the user ID the answer gives; a
    ''' refusal clears mstrProduct_GUID and returns False.
    ''' </summary>
    Public Function Execute() As Boolean
        Dim lobjFields As New Specialized.NameValueCollection
        lobjFields("PRODUCT_GUID") = mstrProduct_GUID
        lobjFields("PRODUCT_TYPE_ID") = mstrProduct_Type
        lobjFields("USER_ID") = mstrWebSite_UserID
        lobjFields("PURCHASE") = mbolProduct_Purchase.ToString
        lobjFields("TRIAL_NODAYS") = mintProduct_TrialNoDays.ToString

        Dim lobjAnswer As Dictionary(Of String, String) = LicenceService.Ask("register", lobjFields)
        If lobjAnswer.ContainsKey("MESSAGE") Then RaiseEvent PostMessage(Me, lobjAnswer("MESSAGE"), 0)
        If Not Granted(lobjAnswer) Then
            mstrProduct_GUID = ""
            Return False
        End If

        mstrWebSite_UserID = Value(lobjAnswer, "USER_ID", mstrWebSite_UserID)
        Return True
    End Function
End Class
