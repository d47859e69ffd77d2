''' <summary>Program > Admin: Export, Load Maps, Load Weather, Backup Offsite, Clean System (Backup: OptionsTests).</summary>
Public Class AdminTests
    Implements IClassFixture(Of LicenceService)

    ''' <summary>
    ''' xUnit's class fixture shares one LicenceService among every test here; only the offsite
    ''' backup test calls it.
    ''' </summary>
    Private ReadOnly mobjLicence As LicenceService
    Private ReadOnly mstrFolder As String = IO.Path.Combine(Install.DirLocal, "admin-tests")

    Public Sub New(ByVal vobjLicence As LicenceService)
        mobjLicence = vobjLicence
        ' xUnit builds a new instance per test, so each test starts with an empty folder; leftover
        ' files would make ExtractToDirectory fail on names that already exist.
        If IO.Directory.Exists(mstrFolder) Then IO.Directory.Delete(mstrFolder, True)
        IO.Directory.CreateDirectory(mstrFolder)
        ' The load items' file dialog opens on the desktop (Mono warns when it is missing): here, this folder.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", mstrFolder)
    End Sub

    ''' <summary>
    ''' Export writes one zip into DirLocal/Export. Its .exp file, opened as a database, must hold
    ''' the same DIR_PERSON and APP_JOURNAL rows as the live database.
    ''' </summary>
    <Fact>
    Public Sub ExportZipHoldsTheRowsOfTheTablesAndTheProgramStaysConnected()
        Install.Updated()
        ' Bob's NULL last name checks that nulls survive the export as empty fields.
        Install.Execute("INSERT INTO DIR_PERSON (PERSON_ID, JOURNAL_ID, FIRST_NAME, LAST_NAME) VALUES (1, 0, 'Ann', 'Lee'), (2, 3, 'Bob', NULL);" & _
            "INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID, DATE_CREATED) VALUES (3, 'North', 1, '2024-10-01 06:30:00')")
        Dim lobjShown As List(Of String) = Click("&Export")

        ' Assert.Single requires exactly one file in the Export folder.
        Dim lstrZip As String = Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(Install.DirLocal, "Export")))
        ' Replace turns backslashes in the shown path into slashes, so that it compares with the
        ' file name.
        Assert.Equal("MessageBoxForm: The following file was created as an export of data from the BuckSpy database:" & Environment.NewLine & Environment.NewLine & lstrZip, Assert.Single(lobjShown).Replace("\", "/"))
        IO.Compression.ZipFile.ExtractToDirectory(lstrZip, mstrFolder)
        Dim lobjExport As New BS_COMM_CO.Connection
        lobjExport.ConnectionInfo.ConnectionString = "Data Source=" & IO.Path.Combine(mstrFolder, IO.Path.GetFileNameWithoutExtension(lstrZip) & ".exp")
        For Each lstrTable As String In New String() {"DIR_PERSON", "APP_JOURNAL"}
            ' Rows gives each table as ordered text, so equal strings mean equal rows in both
            ' databases.
            Assert.Equal(Rows([Global].mobjConnection.Database, lstrTable), Rows(lobjExport.Database, lstrTable))
        Next
        Assert.Contains("2,3,Bob,,", Rows(lobjExport.Database, "DIR_PERSON"))
        lobjExport.Database.ConnectionClose()
    End Sub

    ''' <summary>
    ''' Two CSV files in one zip load into the tables their file names name. A second zip, whose
    ''' hourly file names an unknown column, loads nothing, not even its valid daily row, and keeps
    ''' its name.
    ''' </summary>
    <Fact>
    Public Sub WeatherLoadsEachCsvIntoItsTableOrNothingWhenOneRowFails()
        Install.Updated()
        ' The daily file uses CRLF and holds a quoted value with a comma and an empty temperature;
        ' the hourly file uses LF; notes.txt names no table.
        Dim lstrZip As String = WriteZip("weather.zip", _
            "DIR_PROPERTY_WEATHER_DAILY.csv", "JOURNAL_ID,PROPERTY_ID,WEATHER_DATE,TEMPERATURE_HIGH,SKYCONDITION" & vbCrLf & "1,7,2024-11-02,48.5,""Cloudy, windy""" & vbCrLf & "1,7,2024-11-03,,Clear" & vbCrLf, _
            "DIR_PROPERTY_WEATHER_HOURLY.csv", "JOURNAL_ID,PROPERTY_ID,WEATHER_DATE,WEATHER_HOUR,HUMIDITY" & vbLf & "1,7,2024-11-02,6,81" & vbLf, _
            "notes.txt", "not a table")
        Dim lobjShown As List(Of String) = Click("&Load Weather", lstrZip)

        ' The message names the new name: weather.zip becomes weather.loaded.zip.
        Assert.Contains("weather file was loaded and then renamed to " & lstrZip.Substring(0, lstrZip.Length - 4) & ".loaded.zip", Assert.Single(lobjShown))
        Assert.True(IO.File.Exists(IO.Path.Combine(mstrFolder, "weather.loaded.zip")) And Not IO.File.Exists(lstrZip))
        ' IFNULL shows a NULL temperature as an empty field, and the quoted comma comes back
        ' inside its value.
        Assert.Equal("1,7,2024-11-02,48.5,Cloudy, windy;1,7,2024-11-03,,Clear", Install.Scalar("SELECT GROUP_CONCAT(JOURNAL_ID || ',' || PROPERTY_ID || ',' || WEATHER_DATE || ',' || IFNULL(TEMPERATURE_HIGH, '') || ',' || SKYCONDITION, ';') FROM DIR_PROPERTY_WEATHER_DAILY"))
        Assert.Equal("6,81", Install.Scalar("SELECT WEATHER_HOUR || ',' || HUMIDITY FROM DIR_PROPERTY_WEATHER_HOURLY"))

        lstrZip = WriteZip("bad.zip", "DIR_PROPERTY_WEATHER_DAILY.csv", "JOURNAL_ID,PROPERTY_ID" & vbCrLf & "1,8" & vbCrLf, _
            "DIR_PROPERTY_WEATHER_HOURLY.csv", "JOURNAL_ID,NO_SUCH_COLUMN" & vbCrLf & "1,8" & vbCrLf)
        Assert.Contains("NO_SUCH_COLUMN", Assert.Single(Click("&Load Weather", lstrZip)))
        ' Still the two rows of the first load.
        Assert.Equal(2L, Install.Scalar("SELECT COUNT(*) FROM DIR_PROPERTY_WEATHER_DAILY"))
        Assert.True(IO.File.Exists(lstrZip))
    End Sub

    ''' <summary>
    ''' Product type 4000 refuses the maps and 3020 loads them; of 1-7.png and 1-7.jpg, the later
    ''' entry, the jpeg, becomes property 7's image.
    ''' </summary>
    <Fact>
    Public Sub MapsLoadOnlyForTheirProductTypesAndTheLastImageOfAPropertyIsItsImage()
        Install.Updated()
        Dim lstrZip As String = WriteZip("maps.zip", "1-7.png", Picture(300, 150, Imaging.ImageFormat.Png), "1-7.jpg", Picture(80, 200, Imaging.ImageFormat.Jpeg), _
            "1-8.png", Picture(50, 50, Imaging.ImageFormat.Png), "readme.txt", "not a map")
        [Global].mobjApp.PRODUCT_TYPE_ID = 4000
        Assert.Contains("To use the mapping functionality you will need to purchase an upgrade.", Assert.Single(Click("&Load Maps", lstrZip)))
        Assert.Equal(0L, Install.Scalar("SELECT COUNT(*) FROM DIR_PROPERTY_IMAGES"))

        [Global].mobjApp.PRODUCT_TYPE_ID = 3020
        Assert.Contains("map file was loaded and then renamed to", Assert.Single(Click("&Load Maps", lstrZip)))
        Assert.True(IO.File.Exists(IO.Path.Combine(mstrFolder, "maps.loaded.zip")))
        ' The subquery orders by PROPERTY_ID, so property 7's file name is listed first.
        Assert.Equal("1-7.jpg,1-8.png", Install.Scalar("SELECT GROUP_CONCAT(ORIG_FILENAME) FROM (SELECT ORIG_FILENAME FROM DIR_PROPERTY_IMAGES ORDER BY PROPERTY_ID)"))
        ' Two originals, one per property, though three pictures were loaded.
        Assert.Equal(2L, Install.Scalar("SELECT COUNT(*) FROM DIR_PROPERTY_IMAGES_ORIGINAL"))
        Assert.Equal(Picture(80, 200, Imaging.ImageFormat.Jpeg), Install.Scalar("SELECT o.IMAGE_ORIGINAL FROM DIR_PROPERTY_IMAGES i JOIN DIR_PROPERTY_IMAGES_ORIGINAL o ON o.IMAGE_ID = i.IMAGE_ORIGINAL WHERE i.PROPERTY_ID = 7"))
        Dim lbytThumbnail() As Byte = CType(Install.Scalar("SELECT t.IMAGE_THUMBNAIL FROM DIR_PROPERTY_IMAGES i JOIN DIR_PROPERTY_IMAGES_THUMBNAIL t ON t.IMAGE_ID = i.IMAGE_THUMBNAIL WHERE i.PROPERTY_ID = 7"), Byte())
        ' The 80 × 200 picture's thumbnail is 40 × 100, the same shape at half the size.
        Assert.Equal(New Size(40, 100), Image.FromStream(New IO.MemoryStream(lbytThumbnail)).Size)
    End Sub

    ''' <summary>
    ''' Without SERVICES_FLAG_BACKUP, the dialog ends in a not-subscribed message. With it set, the
    ''' export zip reaches the local FTP server and holds the database as a .bak file.
    ''' </summary>
    <Fact>
    Public Sub BackupOffsiteNeedsTheBackupServiceThenSendsAnExportToTheFtpServer()
        Install.Updated()
        Install.Register(3020, Date.Now)
        Install.Execute("INSERT INTO DIR_PERSON (PERSON_ID, JOURNAL_ID, FIRST_NAME) VALUES (1, 0, 'Ann')")
        mobjLicence.Use()
        Dim lstrServed As String = IO.Path.Combine(mstrFolder, "ftp")
        IO.Directory.CreateDirectory(lstrServed)
        ' Using disposes the server's Process object when the block ends.
        Using lobjServer As Process = StartFtpServer(lstrServed)
            ' Answers the backup dialog by clicking its Ok button.
            Dim lobjOk As Action(Of Form) = Sub(f) CType(f, dlgAdminBackupOffsite).ctlBTN_Ok.PerformClick()
            Assert.Equal(New String() {"dlgAdminBackupOffsite: RenroVex Technologies OffSite Backup", "MessageBoxForm: You have not subscribed to this service." & Environment.NewLine & Environment.NewLine & Environment.NewLine & _
                "If you would like to subscribe to this service please visit the www.trailcam-services.example website."}, Click("&Backup Offsite", Nothing, lobjOk))

            Install.Execute("UPDATE REGISTERED_PRODUCT SET SERVICES_FLAG_BACKUP = 1")
            Dim lobjShown As List(Of String) = Click("&Backup Offsite", Nothing, lobjOk)
            ' The server is stopped before its folder is read.
            lobjServer.Kill()
            ' lobjShown(1) is the message shown after the backup dialog.
            Assert.Contains("was sent to the RenroVex website", lobjShown(1))
            Dim lstrSent As String = Assert.Single(IO.Directory.GetFiles(lstrServed))
            Assert.StartsWith("RENROVEX-TEST0000-0000-0000-0000-000000000000-", IO.Path.GetFileName(lstrSent))
            ' No file with the upload's prefix may stay behind in DirLocal.
            Assert.Empty(IO.Directory.GetFiles(Install.DirLocal, "RENROVEX-*"))
            IO.Compression.ZipFile.ExtractToDirectory(lstrSent, mstrFolder)
            Dim lobjSent As New BS_COMM_CO.Connection
            lobjSent.ConnectionInfo.ConnectionString = "Data Source=" & IO.Path.Combine(mstrFolder, IO.Path.GetFileNameWithoutExtension(lstrSent) & ".bak")
            Assert.Equal("Ann", lobjSent.Database.ExecuteScalar(lobjSent.Database.CreateCommand("SELECT FIRST_NAME FROM DIR_PERSON")))
            lobjSent.Database.ConnectionClose()
        End Using
    End Sub

    ''' <summary>
    ''' TEMP images go whatever their age, error and export files only when old (16 days here), and
    ''' the old profile goes too. A file that cannot be deleted ends the dialog as Cancel.
    ''' </summary>
    <Fact>
    Public Sub CleanSystemDeletesTempImagesAndOldLogsExportsAndProfilesOnly()
        Install.Updated()
        Dim lastrFiles() As String = {"TEMP/new.jpeg", "ERRORS/old.txt", "ERRORS/new.txt", "Export/old.exp", "Export/new.exp", "Profiles/old.config"}
        For Each lstrFile As String In lastrFiles
            lstrFile = IO.Path.Combine(Install.DirLocal, lstrFile)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(lstrFile))
            IO.File.WriteAllText(lstrFile, "")
            ' Sixteen days back makes a file old.
            If lstrFile.Contains("old") Then IO.File.SetLastWriteTime(lstrFile, Date.Now.AddDays(-16))
        Next
        Dim lobjShown As List(Of String) = Click("&Clean System", Nothing, Sub(f) CType(f, dlgAdminCleanSystem).ctlBTN_Ok.PerformClick())

        Assert.Equal(New String() {"dlgAdminCleanSystem: RenroVex Technologies Clean System", "MessageBoxForm: The temporary, error, export and profile files of RenroVex were cleaned up."}, lobjShown)
        Assert.Equal(New String() {"ERRORS/new.txt", "Export/new.exp"}, lastrFiles.Where(Function(f) IO.File.Exists(IO.Path.Combine(Install.DirLocal, f))).ToArray)
        ' The progress window is closed once the cleaning ends.
        Assert.Empty(Application.OpenForms.OfType(Of BS_COMM_DIALOGS.DlgProgressIndicator))

        ' A temp image that cannot be deleted (immutable): the error is reported once and the dialog ends as Cancel.
        Dim lstrLocked As String = IO.Path.Combine(Install.DirLocal, "TEMP", "locked.jpeg")
        IO.File.WriteAllText(lstrLocked, "")
        Try
            ' chattr +i makes the file immutable, so its deletion fails; setting it needs root or
            ' CAP_LINUX_IMMUTABLE.
            Chattr("+i", lstrLocked)
            ' Captured by the answer, so its DialogResult can be checked after Click returns.
            Dim lfrmClean As Form = Nothing
            lobjShown = Click("&Clean System", Nothing, Sub(f)
                                                          lfrmClean = f
                                                          CType(f, dlgAdminCleanSystem).ctlBTN_Ok.PerformClick()
                                                      End Sub)
            ' The dialog and one error message: the failure is reported once.
            Assert.Equal(2, lobjShown.Count)
            Assert.EndsWith("Access to the path '" & lstrLocked & "' is denied.", lobjShown(1))
            Assert.Equal(DialogResult.Cancel, lfrmClean.DialogResult)
        Finally
            ' Clears the flag; without this, the TEMP folder below cannot be deleted.
            Chattr("-i", lstrLocked)
        End Try
        IO.Directory.Delete(IO.Path.Combine(Install.DirLocal, "TEMP"), True)
    End Sub

    ''' <summary>
    ''' Clicks Program > Admin > vstrItem of a new main window while the windows it opens are
    ''' answered: the file dialog by choosing vstrFile, a program window by vobjAnswer (both later, so
    ''' that the windows they open are answered too). The windows shown, but for the file dialog.
    ''' </summary>
    Private Shared Function Click(ByVal vstrItem As String, Optional ByVal vstrFile As String = Nothing, Optional ByVal vobjAnswer As Action(Of Form) = Nothing) As List(Of String)
        ' Dialogs calls this for each window that opens, and True means the window is answered
        ' here. A file dialog is known by its type name, DialogForm, and is only answered when a
        ' file was given.
        Using lobjDialogs As New Dialogs(Function(f)
                                             If f.GetType.Name = "DialogForm" AndAlso vstrFile IsNot Nothing Then
                                                 Dialogs.ChooseFile(f, vstrFile)
                                                 Return True
                                             ElseIf TypeOf f Is BS_CTRL_Base.Form AndAlso vobjAnswer IsNot Nothing Then
                                                 ' BeginInvoke runs the answer once the window's
                                                 ' message loop is running, so the window is open,
                                                 ' and any window the answer opens comes to this
                                                 ' function too.
                                                 f.BeginInvoke(New MethodInvoker(Sub() vobjAnswer(f)))
                                                 Return True
                                             End If
                                             Return False
                                         End Function)
            Dim lfrmMain As New mdpMain
            Dim lobjItems As Menu = lfrmMain.ctlMainMenu
            For Each lstrText As String In New String() {"&Program", "&Admin", vstrItem}
                ' Walks Program, Admin, then the item, by menu text with ampersands included;
                ' First throws when a text is missing.
                lobjItems = lobjItems.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = lstrText)
            Next
            ' Modal windows opened by the item block here until they are answered.
            CType(lobjItems, MenuItem).PerformClick()
            lfrmMain.Dispose()
            ' File dialog entries start with "DialogForm: " and are left out.
            Return lobjDialogs.Shown.Where(Function(s) Not s.StartsWith("DialogForm: ")).ToList
        End Using
    End Function

    Private Shared Sub Chattr(ByVal vstrFlag As String, ByVal vstrFile As String)
        ' Runs chattr on the quoted path and waits for it to finish.
        Process.Start(New ProcessStartInfo("chattr", vstrFlag & " """ & vstrFile & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>A zip file in the test's folder holding the entries given as name, content (text or bytes) pairs.</summary>
    Private Function WriteZip(ByVal vstrName As String, ByVal ParamArray vaobjEntries() As Object) As String
        Dim lstrZip As String = IO.Path.Combine(mstrFolder, vstrName)
        Using lobjZip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(lstrZip, IO.Compression.ZipArchiveMode.Create)
            ' Entries come as name, content pairs, hence Step 2; an odd count reads past the
            ' array's end.
            For lintIndex As Integer = 0 To vaobjEntries.Length - 1 Step 2
                Using lobjEntry As IO.Stream = lobjZip.CreateEntry(CStr(vaobjEntries(lintIndex))).Open()
                    ' Text goes in as UTF-8; anything else must be a Byte array.
                    Dim lbytContent() As Byte = If(TypeOf vaobjEntries(lintIndex + 1) Is String, Text.Encoding.UTF8.GetBytes(CStr(vaobjEntries(lintIndex + 1))), CType(vaobjEntries(lintIndex + 1), Byte()))
                    lobjEntry.Write(lbytContent, 0, lbytContent.Length)
                End Using
            Next
        End Using
        Return lstrZip
    End Function

    ''' <summary>The bytes of a one-colour picture of the size and format given (the same each time).</summary>
    Private Shared Function Picture(ByVal vintWidth As Integer, ByVal vintHeight As Integer, ByVal vobjFormat As Imaging.ImageFormat) As Byte()
        Using lobjImage As New Bitmap(vintWidth, vintHeight), lobjStream As New IO.MemoryStream
            Graphics.FromImage(lobjImage).Clear(Color.DarkGreen)
            lobjImage.Save(lobjStream, vobjFormat)
            Return lobjStream.ToArray
        End Using
    End Function

    ''' <summary>The table's rows, ordered, as text.</summary>
    Private Shared Function Rows(ByVal vobjDatabase As BS_COMM_CO.Database, ByVal vstrTable As String) As String
        Dim lobjRows As New DataSet
        ' Only JOURNAL_ID orders the rows. String.Join writes a DBNull as empty text, so a row 2,
        ' 3, 'Bob', NULL becomes "2,3,Bob,".
        vobjDatabase.ExecuteDataset(vobjDatabase.CreateCommand("SELECT * FROM " & vstrTable & " ORDER BY JOURNAL_ID"), lobjRows, vstrTable)
        Return String.Join(";", lobjRows.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ''' <summary>
    ''' Debian's pyftpdlib FTP server on a free port of 127.0.0.1, writable, serving the folder to the
    ''' user the settings now name.
    ''' </summary>
    Private Shared Function StartFtpServer(ByVal vstrFolder As String) As Process
        ' Port 0 lets the system pick a free port; the listener is stopped so that the server can
        ' take it.
        Dim lobjFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lobjFree.Start()
        Dim lintPort As Integer = CType(lobjFree.LocalEndpoint, Net.IPEndPoint).Port
        lobjFree.Stop()
        ' pyftpdlib is started writable (-w) with a user, a password and a folder; its error
        ' output is read asynchronously so that its pipe is drained.
        Dim lobjServer As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & lintPort & " -w -u backup -P secret -d """ & vstrFolder & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        lobjServer.BeginErrorReadLine()
        ' These settings point the offsite backup at this server.
        Install.Settings().Write("appsettings", "BACKUP_FTP_HOST", "127.0.0.1:" & lintPort)
        Install.Settings().Write("appsettings", "BACKUP_FTP_USER", "backup")
        Install.Settings().Write("appsettings", "BACKUP_FTP_PASSWORD", "secret")
        ' Waits up to 50 tries of 100 ms, about five seconds, for the port to accept a connection;
        ' the server is returned even if it never does.
        For lintTry As Integer = 1 To 50
            Try
                Using lobjClient As New Net.Sockets.TcpClient("127.0.0.1", lintPort)
                End Using
                Exit For
            Catch lobjException As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return lobjServer
    End Function
End Class
