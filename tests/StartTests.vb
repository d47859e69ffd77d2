''' <summary>The journal program's start: database updates, clean-up, settings and the product checks.</summary>
Public Class StartTests
    <Fact>
    Public Sub FreshDatabaseReachesLastVersionAndSecondRunAppliesNothing()
        Install.Fresh()
        ' Dialogs gathers the windows shown while it is in scope into Shown; disposing it at End
        ' Using ends the recording.
        Using lobjDialogs As New Dialogs
            StartModule.Execute_UpdateDatabase()
            ' SQLite's COUNT(*) comes back as a Long, so the expected value is 2L rather than 2.
            Assert.Equal("1.01.0010", Install.Scalar("SELECT APP_VALUE FROM APP_DATA WHERE APP_KEY = 'PRODUCT_DB_VERSION'"))
            Assert.Equal(2L, Install.Scalar("SELECT COUNT(*) FROM CODE_TYPEJOURNAL"))
            StartModule.Execute_UpdateDatabase()
            Assert.Empty(lobjDialogs.Shown)
        End Using
        Assert.Equal(2L, Install.Scalar("SELECT COUNT(*) FROM CODE_TYPEJOURNAL"))
    End Sub

    <Fact>
    Public Sub FailingUpdateScriptRollsBackAndKeepsTheVersion()
        Install.Fresh()
        ' Sets the stored version to 1.01.0009 and creates DIR_PROPERTY_WEATHER_DAILY ahead of the
        ' update; the test expects the update run next to fail.
        Install.Execute("UPDATE APP_DATA SET APP_VALUE = '1.01.0009'; CREATE TABLE DIR_PROPERTY_WEATHER_DAILY (X INTEGER)")
        Using lobjDialogs As New Dialogs
            StartModule.Execute_UpdateDatabase()
            ' Exactly one dialog, reporting the failure, is expected.
            Assert.Single(lobjDialogs.Shown)
        End Using
        ' The version stays 1.01.0009 and APP_DATA_IMAGES does not exist afterwards, so none of
        ' the failed update's work is kept.
        Assert.Equal("1.01.0009", Install.Scalar("SELECT APP_VALUE FROM APP_DATA WHERE APP_KEY = 'PRODUCT_DB_VERSION'"))
        Assert.Equal(0L, Install.Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name = 'APP_DATA_IMAGES'"))
    End Sub

    <Fact>
    Public Sub CleanUpKeepsAFileOf14DaysAndDeletesOneOf16()
        Install.Updated()
        Dim lstrFolder As String = IO.Path.Combine(Install.DirLocal, "ERRORS")
        IO.Directory.CreateDirectory(lstrFolder)
        Dim lstrKept As String = IO.Path.Combine(lstrFolder, "kept.txt")
        Dim lstrDeleted As String = IO.Path.Combine(lstrFolder, "deleted.txt")
        IO.File.WriteAllText(lstrKept, "")
        IO.File.WriteAllText(lstrDeleted, "")
        ' Ages of 14 and 16 days bracket the clean-up's limit: the 14-day-old file must survive
        ' and the 16-day-old one must go.
        IO.File.SetLastWriteTime(lstrKept, Date.Now.AddDays(-14))
        IO.File.SetLastWriteTime(lstrDeleted, Date.Now.AddDays(-16))
        StartModule.Execute_CleanUp()
        Assert.True(IO.File.Exists(lstrKept))
        Assert.False(IO.File.Exists(lstrDeleted))
    End Sub

    <Fact>
    Public Sub SettingsFileRoundTripsAKeyInASection()
        Install.Fresh()
        Dim lobjINI As INIFile = Install.Settings()
        ' Section names containing "//" and keys and values with spaces must come back unchanged.
        lobjINI.Write("appSettings//journal//imageloader", "last image dir selected", "/tmp/a b")
        lobjINI.Write("appsettings", "PRODUCT_TYPE", "2000")
        Assert.Equal("/tmp/a b", Install.Settings().Read("appSettings//journal//imageloader", "last image dir selected", ""))
        ' Written as "appsettings" and "PRODUCT_TYPE", read as "APPSETTINGS" and "product_type",
        ' so section and key lookups ignore case.
        Assert.Equal("2000", Install.Settings().Read("APPSETTINGS", "product_type", ""))
        ' A key written only in another section is not found here, so the default "none" is
        ' returned.
        Assert.Equal("none", Install.Settings().Read("appsettings", "last image dir selected", "none"))
    End Sub

    <Fact>
    Public Sub StartWithoutRegistrationAsksForActivation()
        Install.Fresh()
        Assert.Contains("dlgProductActivation", StartShows())
    End Sub

    <Fact>
    Public Sub StartWithExpiredTrialAsksForPurchase()
        Install.Updated()
        Install.Register(1000, Date.Now.AddDays(-30))
        Dim lstrShown As String = StartShows()
        Assert.DoesNotContain("dlgProductActivation", lstrShown)
        Assert.Contains("dlgProductPurchase", lstrShown)
    End Sub

    <Fact>
    Public Sub StartWithinTheTrialAsksNothing()
        Install.Updated()
        Install.Register(1000, Date.Now.AddDays(-29))
        Dim lstrShown As String = StartShows()
        ' "dlgProduct" matches both dlgProductActivation and dlgProductPurchase.
        Assert.DoesNotContain("dlgProduct", lstrShown)
        Assert.DoesNotContain("MessageBox", lstrShown)
    End Sub

    ''' <summary>Starts and closes the main window; the windows that opened meanwhile.</summary>
    Private Function StartShows() As String
        Using lobjDialogs As New Dialogs
            Dim lfrmMain As New mdpMain
            lfrmMain.Show()
            lfrmMain.Close()
            ' The shown windows are joined into one string so the tests can check for names with
            ' Contains and DoesNotContain.
            Return String.Join(Environment.NewLine, lobjDialogs.Shown)
        End Using
    End Function
End Class
