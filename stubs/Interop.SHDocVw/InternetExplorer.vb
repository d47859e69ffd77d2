''' <summary>
''' Stand-in for the COM browser object (Internet Explorer automation): on this machine it opens no
''' browser and writes the address it is asked to open to standard output.
''' </summary>
Public Class InternetExplorer
    Public Visible As Boolean

    Public Sub Navigate(ByVal vstrURL As String)
        Console.WriteLine("Navigate: " & vstrURL)
    End Sub
End Class
