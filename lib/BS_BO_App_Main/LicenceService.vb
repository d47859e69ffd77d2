''' <summary>
''' The exchange with the vendor's licence web service that Updater and Register make: a form POST
''' of the product's fields to the LICENCE_SERVICE_URL setting of App_Main.exe.ini followed by the
''' request's name (activate, register, subscription); the answer is "KEY=value" lines, always
''' with STATUS (GRANTED or REFUSED) and MESSAGE. A network failure is thrown as the WebException.
''' </summary>
Friend Module LicenceService
    Friend Const mstrDefaultURL As String = "http://www.renrovex.example/LicenceService/"

    ''' <summary>The answer's keys and values (keys without regard to case).</summary>
    Friend Function Ask(ByVal vstrRequest As String, ByVal vobjFields As Specialized.NameValueCollection) As Dictionary(Of String, String)
        Dim lobjINI As New INIFile
        lobjINI.mstrINIFileName = "App_Main.exe.ini"
        lobjINI.mstrINIFilePath = [Global].mobjApp.DirLocal
        Dim lstrURL As String = lobjINI.Read("appsettings", "LICENCE_SERVICE_URL", mstrDefaultURL)

        Dim lobjAnswer As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Using lobjClient As New Net.WebClient
            Dim lstrText As String = Text.Encoding.UTF8.GetString(lobjClient.UploadValues(lstrURL.TrimEnd("/"c) & "/" & vstrRequest, vobjFields))
            For Each lstrLine As String In lstrText.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                If lstrLine.IndexOf("="c) > 0 Then lobjAnswer(lstrLine.Substring(0, lstrLine.IndexOf("="c)).Trim) = lstrLine.Substring(lstrLine.IndexOf("="c) + 1)
            Next
        End Using
        Return lobjAnswer
    End Function

    ''' <summary>True only for an answer whose STATUS is GRANTED.</summary>
    Friend Function Granted(ByVal vobjAnswer As Dictionary(Of String, String)) As Boolean
        Return vobjAnswer.ContainsKey("STATUS") AndAlso String.Compare(vobjAnswer("STATUS").Trim, "GRANTED", True) = 0
    End Function

    ''' <summary>The answer's value for the key, or vstrDefault when the answer has none.</summary>
    Friend Function Value(ByVal vobjAnswer As Dictionary(Of String, String), ByVal vstrKey As String, ByVal vstrDefault As String) As String
        If vobjAnswer.ContainsKey(vstrKey) Then Return vobjAnswer(vstrKey)
        Return vstrDefault
    End Function
End Module
