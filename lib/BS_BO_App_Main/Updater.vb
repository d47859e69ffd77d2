''' <summary>
''' Client of the licence web service: product activation, updates and subscription details.
''' </summary>
Public Class Updater
    Public mstrProduct_GUID As String = ""
    Public mstrProduct_Type As String = ""
    Public mstrPRODUCT_GUID_DATE_GENERATED As String = ""
    Public mstrWebSite_UserID As String = ""
    Public mintProduct_TrialNoDays As Integer

    ''' <summary>The REGISTERED_PRODUCT column each index of UpdateProductInfo's values holds.</summary>
    Private Shared ReadOnly mastrProductInfo() As String = {"APPLICATION_CONTACTED_FIRST", "APPLICATION_CONTACTED_LAST", _
        "APPLICATION_CONTACTED_NOTIMES", "APPLICATION_FLAG_AUTODOWNLOAD", "APPLICATION_INSTALLED_DATE", "APPLICATION_INSTALLED_NOTIMES", _
        "APPLICATION_VERSION_CURRENT", "APPLICATION_VERSION_MOSTRECENT", "PRODUCT_GUID", "PRODUCT_GUID_DATE_GENERATED", "", "PRODUCT_TYPE_ID", _
        "SERVICES_FLAG_BACKUP", "SERVICES_FLAG_GIS", "SERVICES_FLAG_SUPPORT", "SERVICES_FLAG_SUPPORT_LEVEL", "SERVICES_FLAG_UPDATE", _
        "SERVICES_FLAG_WEATHER", "SYSTEM_MACHINE_NAME", "SYSTEM_OS_VERSION", "SYSTEM_PHYSICAL_ADDRESS", "SYSTEM_USER_NAME", _
        "USER_FIRSTCONTACTED", "USER_ID", "USER_LASTCONTACTED", "USER_NOSUPPORTHOURS_TOTAL", "USER_NOSUPPORTHOURS_USED"}

    Public Event PostMessage(ByVal vobjSender As Object, ByVal vstrMessage As String, ByVal vintTab As Integer)

    ''' <summary>
    ''' Asks the service to activate mstrProduct_GUID (empty: a trial) of mstrProduct_Type for
    ''' mstrWebSite_UserID and posts its message. A grant fills the product fields from the
    ''' answer; a refusal clears mstrProduct_GUID and returns False.
    ''' </summary>
    Public Function CheckForUpdates() As Boolean
        Dim lobjAnswer As Dictionary(Of String, String) = Ask("activate")
        If Not Granted(lobjAnswer) Then Return False

        mstrProduct_GUID = Value(lobjAnswer, "PRODUCT_GUID", mstrProduct_GUID)
        mstrProduct_Type = Value(lobjAnswer, "PRODUCT_TYPE_ID", mstrProduct_Type)
        mstrPRODUCT_GUID_DATE_GENERATED = Value(lobjAnswer, "PRODUCT_GUID_DATE_GENERATED", mstrPRODUCT_GUID_DATE_GENERATED)
        mstrWebSite_UserID = Value(lobjAnswer, "USER_ID", mstrWebSite_UserID)
        mintProduct_TrialNoDays = CInt(Val(Value(lobjAnswer, "TRIAL_NODAYS", mintProduct_TrialNoDays.ToString)))
        Return True
    End Function

    ''' <summary>
    ''' Asks the service for the subscription details of mstrProduct_GUID and posts its message.
    ''' A grant puts each REGISTERED_PRODUCT column the answer holds into rastrValues at the
    ''' column's index; a refusal clears mstrProduct_GUID and returns False.
    ''' </summary>
    Public Function UpdateProductInfo(ByVal rastrValues() As String) As Boolean
        Dim lobjAnswer As Dictionary(Of String, String) = Ask("subscription")
        If Not Granted(lobjAnswer) Then Return False

        For lintIndex As Integer = 0 To Math.Min(mastrProductInfo.Length, rastrValues.Length) - 1
            If mastrProductInfo(lintIndex).Length > 0 Then rastrValues(lintIndex) = Value(lobjAnswer, mastrProductInfo(lintIndex), rastrValues(lintIndex))
        Next
        Return True
    End Function

    ''' <summary>Sends the product's fields as the request, posts the answer's message and clears the GUID on a refusal.</summary>
    Private Function Ask(ByVal vstrRequest As String) As Dictionary(Of String, String)
        Dim lobjFields As New Specialized.NameValueCollection
        lobjFields("PRODUCT_GUID") = mstrProduct_GUID
        lobjFields("PRODUCT_TYPE_ID") = mstrProduct_Type
        lobjFields("USER_ID") = mstrWebSite_UserID

        Dim lobjAnswer As Dictionary(Of String, String) = LicenceService.Ask(vstrRequest, lobjFields)
        If lobjAnswer.ContainsKey("MESSAGE") Then RaiseEvent PostMessage(Me, lobjAnswer("MESSAGE"), 0)
        If Not Granted(lobjAnswer) Then mstrProduct_GUID = ""
        Return lobjAnswer
    End Function
End Class
