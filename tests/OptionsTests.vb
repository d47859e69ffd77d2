''' <summary>Program > Options: the flags, the database folder and its move, the report logo, the background.</summary>
Public Class OptionsTests
    <Fact>
    Public Sub SavedFlagsGoToDatabaseSettingsAndProgramAndShowAgain()
        Install.Updated()
        ' Turns time entry on, decimal degrees off and decimal minutes on, then confirms.
        Dim lobjShown As List(Of String) = Shows(Sub() Call New dlgOptions().ShowDialog(), Sub(f)
                                                                                              Box(f, "ctlFlag_TimeEntry").Checked = True
                                                                                              Box(f, "ctlFlag_DecimalDegrees").Checked = False
                                                                                              Box(f, "ctlFlag_DecimalMinutes").Checked = True
                                                                                              f.ctlOK.PerformClick()
                                                                                          End Sub)
        Assert.Equal(New String() {"dlgOptions: Program Options"}, lobjShown)
        ' Each flag maps to a key: time entry to APPLICATION_TIMEENTRY=1, decimal degrees to
        ' APPLICATION_GPSENTRY=0, decimal minutes to APPLICATION_GPSENTRY_DM=1. Both the APP_DATA
        ' row and the settings file must hold the value.
        For Each lstrKeyValue As String In New String() {"APPLICATION_TIMEENTRY=1", "APPLICATION_GPSENTRY=0", "APPLICATION_GPSENTRY_DM=1"}
            Dim lastrPart() As String = lstrKeyValue.Split("="c)
            Assert.Equal(lastrPart(1), Install.Scalar("SELECT APP_VALUE FROM APP_DATA WHERE APP_KEY = '" & lastrPart(0) & "'"))
            Assert.Equal(lastrPart(1), Install.Settings().Read("appsettings", lastrPart(0), ""))
        Next
        ' The running program's flags change at once, without a restart.
        Assert.True([Global].mobjApp.FlagEntryExactTime And Not [Global].mobjApp.FlagEntryDecimalDegrees And [Global].mobjApp.FlagEntryDecimalMinutes)

        ' A new start reads the flags back, and Options shows them with their samples.
        [Global].mobjApp = Nothing
        [Global].mobjApp.DirLocal = Install.DirLocal
        StartModule.SetupGlobalAppValues()
        Dim lastrSeen() As Object = Nothing
        ' Reads the three boxes and the samples. With exact time, the exact box shows and the
        ' selection hides. With decimal minutes, the decimal latitude and the seconds hide and the
        ' minutes box is 100 wide.
        Shows(Sub() Call New dlgOptions().ShowDialog(), Sub(f) lastrSeen = New Object() {Box(f, "ctlFlag_TimeEntry").Checked, Box(f, "ctlFlag_DecimalDegrees").Checked, Box(f, "ctlFlag_DecimalMinutes").Checked, f.ctlTimeEntry_Sample.ctlTimeExact.Visible, f.ctlTimeEntry_Sample.ctlTimeSelection.Visible, f.ctlDecimalDegree_Sample.ctlLatitude_Decimal.Visible, f.ctlDecimalDegree_Sample.ctlLatitude_Minutes.Width, f.ctlDecimalDegree_Sample.ctlLatitude_Seconds.Visible})
        Assert.Equal(New Object() {True, False, True, True, False, False, 100, False}, lastrSeen)
    End Sub

    <Fact>
    Public Sub OkRefusesAFolderWithoutTheDatabaseAndANewFolderThatHasOne()
        Install.Updated()
        ' An existing folder without BUCKSPY.db.
        Dim lstrEmpty As String = IO.Path.Combine(Install.DirLocal, "Moved")
        IO.Directory.CreateDirectory(lstrEmpty)
        ' Two tries in one opening: first a current path without the database, then a new path
        ' equal to the current one, which already holds it.
        Dim lobjShown As List(Of String) = Shows(Sub() Call New dlgOptions().ShowDialog(), Sub(f)
                                                                                              Box(f, "ctlPathDatabase_Current").Text = lstrEmpty
                                                                                              f.ctlOK.PerformClick()
                                                                                              Box(f, "ctlPathDatabase_Current").Text = Install.DirLocal
                                                                                              Box(f, "ctlPathDatabase_New").Text = Install.DirLocal
                                                                                              f.ctlOK.PerformClick()
                                                                                          End Sub)
        ' The options window plus one message for each refused try.
        Assert.Equal(3, lobjShown.Count)
        Assert.EndsWith(": The BUCKSPY.db database is not located in the '" & lstrEmpty & "' directory.", lobjShown(1))
        Assert.EndsWith(": A BUCKSPY.db database is already located in the '" & Install.DirLocal & "' directory.", lobjShown(2))
        ' Neither refusal moves anything: the settings and the program keep the original folder.
        Assert.Equal(Install.DirLocal, Install.Settings().Read("appsettings", "DATABASE_PATH", ""))
        Assert.Equal(Install.DirLocal, [Global].mobjApp.DirDatabase)
    End Sub

    <Fact>
    Public Sub MovedDatabaseKeepsTheProgramConnectedAndIsBackedUp()
        Install.Updated()
        Install.Execute("INSERT INTO APP_DATA (APP_DESC, APP_KEY, APP_VALUE) VALUES ('test', 'BEFORE_MOVE', 'kept')")
        ' The test does not create this folder beforehand.
        Dim lstrMoved As String = IO.Path.Combine(Install.DirLocal, "Moved")
        Shows(Sub() Call New dlgOptions().ShowDialog(), Sub(f)
                                                            Box(f, "ctlPathDatabase_New").Text = lstrMoved
                                                            f.ctlOK.PerformClick()
                                                        End Sub)
        Assert.False(IO.File.Exists(IO.Path.Combine(Install.DirLocal, "BUCKSPY.db")))
        Assert.Equal(lstrMoved, Install.Settings().Read("appsettings", "DATABASE_PATH", ""))
        Assert.Equal(lstrMoved, [Global].mobjApp.DirDatabase)
        ' The open connection's main file must be the moved one; backslashes are turned into
        ' slashes to match the Path.Combine text.
        Assert.Equal(IO.Path.Combine(lstrMoved, "BUCKSPY.db"), CStr(Install.Scalar("SELECT file FROM pragma_database_list WHERE name = 'main'")).Replace("\", "/"))
        ' A row written before the move is still read through the connection.
        Assert.Equal("kept", Install.Scalar("SELECT APP_VALUE FROM APP_DATA WHERE APP_KEY = 'BEFORE_MOVE'"))

        Dim lfrmMain As New mdpMain
        ' Nothing is answered here; the backup's message is only recorded.
        Dim lobjShown As List(Of String) = Shows(Sub() Item(lfrmMain, "&Program", "&Admin", "&Backup").PerformClick())
        lfrmMain.Dispose()
        ' Backups are looked for in Install.DirLocal, not in the moved folder, and deleted before
        ' the asserts so none is left behind if one fails.
        Dim lastrBackups() As String = IO.Directory.GetFiles(Install.DirLocal, "BUCKSPY-*.bak")
        Array.ForEach(lastrBackups, AddressOf IO.File.Delete)
        Assert.Contains("was created as a backup", Assert.Single(lobjShown))
        Assert.Single(lastrBackups)
    End Sub

    <Fact>
    Public Sub ReportLogoIsStoredAsAThumbnailShownAgainAndDeleted()
        Install.Updated()
        Dim lstrFile As String = IO.Path.Combine(Install.DirLocal, "options-logo.bmp")
        ' A 400 by 200 image, chosen below through the file dialog.
        Using lobjImage As New Bitmap(400, 200)
            lobjImage.Save(lstrFile, Imaging.ImageFormat.Bmp)
        End Using
        Shows(Sub() Call New dlgOptions().ShowDialog(), Sub(f) Box(f, "ctlBTN_ReportLogo").PerformClick(), lstrFile)
        Dim lbytStored() As Byte = CType(Install.Scalar("SELECT APP_IMAGE FROM APP_DATA_IMAGES WHERE APP_KEY = 'DEFAULT_APP_REPORTLOGO'"), Byte())
        ' The stored thumbnail is 200 by 100: halved on each side, keeping the 2:1 proportion.
        Assert.Equal(New Size(200, 100), New Bitmap(New IO.MemoryStream(lbytStored)).Size)

        Dim lobjShownSize As Size
        ' A second opening shows the stored thumbnail at its stored size, then deletes it.
        Shows(Sub() Call New dlgOptions().ShowDialog(), Sub(f)
                                                            lobjShownSize = f.ctlReportLogo.Image.Size
                                                            Box(f, "ctlBTN_ReportLogo_Delete").PerformClick()
                                                        End Sub)
        Assert.Equal(New Size(200, 100), lobjShownSize)
        ' The delete empties APP_DATA_IMAGES.
        Assert.Equal(0L, Install.Scalar("SELECT COUNT(*) FROM APP_DATA_IMAGES"))
    End Sub

    <Fact>
    Public Sub MainWindowBackgroundFollowsTheOptionAfterOptions()
        Install.Updated()
        Dim lfrmMain As New mdpMain
        ' The same main window goes through both values, so it must follow the option without a
        ' restart.
        For Each lbolDefault As Boolean In New Boolean() {False, True}
            Shows(Sub() Item(lfrmMain, "&Program", "Options ...").PerformClick(), Sub(f)
                                                                                      Box(f, "ctlFlag_DefaultBackgroundImage").Checked = lbolDefault
                                                                                      f.ctlOK.PerformClick()
                                                                                  End Sub)
            ' Stored as Boolean text, "False" then "True".
            Assert.Equal(CStr(lbolDefault), Install.Settings().Read("appsettings", "APPLICATION_DEFAULTBACKGROUND", ""))
            ' Default background: ControlLightLight with no image; otherwise LightGray with an
            ' image.
            Assert.Equal(If(lbolDefault, SystemColors.ControlLightLight, Color.LightGray), lfrmMain.ctlMdiClientController.BackColor)
            Assert.Equal(lbolDefault, lfrmMain.ctlMdiClientController.Image Is Nothing)
        Next
        lfrmMain.Dispose()
    End Sub

    ''' <summary>
    ''' Runs vobjOpen while the windows it opens are answered: dlgOptions by vobjSteps (then closed
    ''' unless they closed it, and disposed), the file dialog by choosing vstrFile; the windows shown.
    ''' </summary>
    Private Shared Function Shows(ByVal vobjOpen As Action, Optional ByVal vobjSteps As Action(Of dlgOptions) = Nothing, Optional ByVal vstrFile As String = Nothing) As List(Of String)
        ' The options windows the steps drive, disposed once vobjOpen returns, since a form closed
        ' after ShowDialog is not disposed by the close.
        Dim lobjAnswered As New List(Of Form)
        Using lobjDialogs As New Dialogs(Function(f)
                                             If TypeOf f Is dlgOptions AndAlso vobjSteps IsNot Nothing Then
                                                 lobjAnswered.Add(f)
                                                 ' Later, so that the windows the steps open are answered too.
                                                 f.BeginInvoke(New MethodInvoker(Sub()
                                                                                     vobjSteps(CType(f, dlgOptions))
                                                                                     ' DialogResult is still None only when the steps
                                                                                     ' left the window open, so Close runs just then.
                                                                                     If f.DialogResult = DialogResult.None Then f.Close()
                                                                                 End Sub))
                                                 Return True
                                             ElseIf f.GetType.Name = "DialogForm" AndAlso vstrFile IsNot Nothing Then
                                                 Dialogs.ChooseFile(f, vstrFile)
                                                 Return True
                                             End If
                                             ' Other windows are left unanswered.
                                             Return False
                                         End Function)
            vobjOpen()
            lobjAnswered.ForEach(Sub(f) f.Dispose())
            Return lobjDialogs.Shown
        End Using
    End Function

    Private Shared Function Box(ByVal vobjForm As Form, ByVal vstrName As String) As Object
        ' First control of that name at any depth, returned as Object so callers reach Checked,
        ' Text or PerformClick late-bound. An unknown name throws IndexOutOfRangeException.
        Return vobjForm.Controls.Find(vstrName, True)(0)
    End Function

    ''' <summary>The main window's menu item reached through the texts given.</summary>
    Private Shared Function Item(ByVal vfrmMain As mdpMain, ByVal ParamArray vastrPath() As String) As MenuItem
        ' Starts at the main menu and steps down by exact text. The last item reached is cast back
        ' to MenuItem, which needs a non-empty path because the main menu itself is not a
        ' MenuItem.
        Dim lobjItems As Menu = vfrmMain.ctlMainMenu
        For Each lstrText As String In vastrPath
            lobjItems = lobjItems.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = lstrText)
        Next
        Return CType(lobjItems, MenuItem)
    End Function
End Class
