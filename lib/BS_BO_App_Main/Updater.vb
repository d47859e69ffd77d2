''' <summary>
''' Client of the licence web service: product activation, updates and subscription details.
''' </summary>
Public Class Updater
    Public mstrProduct_GUID As String = ""
    Public mstrProduct_Type As String = ""
    Public mstrPRODUCT_GUID_DATE_GENERATED As String = ""
    Public mstrWebSite_UserID As String = ""
    Public mintProduct_TrialNoDays As Integer

    Public Event PostMessage(ByVal vobjSender As Object, ByVal vstrMessage As String, ByVal vintTab As Integer)

    Public Function CheckForUpdates() As Boolean
        Throw New NotImplementedException("Licence: product activation, purchase, registration (and the licence-server stand-in)")
    End Function

    Public Function UpdateProductInfo(ByVal rastrValues() As String) As Boolean
        Throw New NotImplementedException("Licence: product activation, purchase, registration (and the licence-server stand-in)")
    End Function
End Class
