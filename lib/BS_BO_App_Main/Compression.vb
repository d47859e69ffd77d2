''' <summary>
''' Packs files into a zip file and sends a file to the offsite backup server.
''' </summary>
Public Class Compression
    Public Sub Zip(ByVal vstrZipFileName As String, ByVal vastrFileNames() As String, ByVal vbolOverwrite As Boolean, ByVal vstrPassword As String)
        Throw New NotImplementedException("Program > Admin: Backup, Export, Load Maps, Load Weather, Backup Offsite, Clean System")
    End Sub

    Public Sub FTPUpload(ByVal vstrFileName As String, ByVal vbolFlag As Boolean)
        Throw New NotImplementedException("Program > Admin: Backup, Export, Load Maps, Load Weather, Backup Offsite, Clean System")
    End Sub
End Class
