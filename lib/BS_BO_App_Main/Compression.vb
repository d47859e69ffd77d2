''' <summary>
''' Packs files into a zip file and sends a file to the offsite backup server.
''' </summary>
Public Class Compression
    ''' <summary>The vendor's server of offsite backups, used when the settings name none.</summary>
    Public Const mstrDefaultFTPHost As String = "www.trailcam-services.example"

    ''' <summary>
    ''' Writes the zip file vstrZipFileName holding each file named in vastrFileNames (empty and
    ''' Nothing slots are skipped) under its own name, replacing an existing zip file.
    ''' </summary>
    Public Sub Zip(ByVal vstrZipFileName As String, ByVal vastrFileNames() As String, ByVal vbolOverwrite As Boolean, ByVal vstrPassword As String)
        Using lobjZip As New ZipArchive(New FileStream(vstrZipFileName, FileMode.Create), ZipArchiveMode.Create)
            For Each lstrFileName As String In vastrFileNames
                If Not String.IsNullOrEmpty(lstrFileName) Then lobjZip.CreateEntryFromFile(lstrFileName, Path.GetFileName(lstrFileName))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Uploads the file under its own name to the offsite backup server that App_Main.exe.ini
    ''' names (appsettings BACKUP_FTP_HOST, as host or host:port, BACKUP_FTP_USER and
    ''' BACKUP_FTP_PASSWORD). With vbolDeleteFile the local file is deleted once it is sent.
    ''' </summary>
    Public Sub FTPUpload(ByVal vstrFileName As String, ByVal vbolDeleteFile As Boolean)
        Dim lobjINI As New INIFile
        lobjINI.mstrINIFileName = "App_Main.exe.ini"
        lobjINI.mstrINIFilePath = [Global].mobjApp.DirLocal

        Dim lobjRequest As Net.FtpWebRequest = CType(Net.WebRequest.Create("ftp://" & lobjINI.Read("appsettings", "BACKUP_FTP_HOST", mstrDefaultFTPHost) & "/" & Path.GetFileName(vstrFileName)), Net.FtpWebRequest)
        lobjRequest.Method = Net.WebRequestMethods.Ftp.UploadFile
        lobjRequest.UseBinary = True
        lobjRequest.Credentials = New Net.NetworkCredential(lobjINI.Read("appsettings", "BACKUP_FTP_USER", "anonymous"), lobjINI.Read("appsettings", "BACKUP_FTP_PASSWORD", ""))
        Using lobjFile As New FileStream(vstrFileName, FileMode.Open, FileAccess.Read), lobjUpload As Stream = lobjRequest.GetRequestStream()
            lobjFile.CopyTo(lobjUpload)
        End Using
        lobjRequest.GetResponse().Close()
        If vbolDeleteFile Then File.Delete(vstrFileName)
    End Sub
End Class
