''' <summary>
''' A fresh install of the program in out/test, the data folder of the program started from
''' out/test/bin: the base database only, no settings, no registration.
''' </summary>
Public Module Install
    Public ReadOnly DirLocal As String = IO.Path.GetDirectoryName(Application.StartupPath)

    ''' <summary>The base database and nothing else, connected as the program connects.</summary>
    Public Sub Fresh()
        [Global].mobjConnection.Database.ConnectionClose()
        [Global].mobjConnection = Nothing
        [Global].mobjApp = Nothing
        For Each lstrName As String In New String() {"BUCKSPY.db", "App_Main.exe.ini", "BuckSpy.config"}
            IO.File.Delete(IO.Path.Combine(DirLocal, lstrName))
        Next
        For Each lstrName As String In New String() {"ERRORS", "Export", "Profiles", "Moved"}
            If IO.Directory.Exists(IO.Path.Combine(DirLocal, lstrName)) Then IO.Directory.Delete(IO.Path.Combine(DirLocal, lstrName), True)
        Next
        Dim lobjBase As New BS_COMM_CO.Connection
        lobjBase.ConnectionInfo.ConnectionString = "Data Source=" & IO.Path.Combine(DirLocal, "BUCKSPY.db")
        lobjBase.Database.ExecuteNonQuery(lobjBase.Database.CreateCommand(IO.File.ReadAllText(IO.Path.Combine(DirLocal, "..", "..", "db", "base.sql"))))
        lobjBase.Database.ConnectionClose()
        [Global].mobjApp.DirLocal = DirLocal
        StartModule.SetupDBConnection()
    End Sub

    ''' <summary>A fresh install brought up to the last database version.</summary>
    Public Sub Updated()
        Fresh()
        StartModule.Execute_UpdateDatabase()
    End Sub

    ''' <summary>The value of one column of the first row a query gives.</summary>
    Public Function Scalar(ByVal vstrSQL As String) As Object
        Return [Global].mobjConnection.Database.ExecuteScalar([Global].mobjConnection.Database.CreateCommand(vstrSQL))
    End Function

    Public Sub Execute(ByVal vstrSQL As String)
        [Global].mobjConnection.Database.ExecuteNonQuery([Global].mobjConnection.Database.CreateCommand(vstrSQL))
    End Sub

    Public Function Settings() As INIFile
        Dim lobjINI As New INIFile
        lobjINI.mstrINIFileName = "App_Main.exe.ini"
        lobjINI.mstrINIFilePath = DirLocal
        Return lobjINI
    End Function

    ''' <summary>
    ''' The test's own registration of a product of the given type, installed on the given day: a
    ''' REGISTERED_PRODUCT row and the PRODUCT_GUID setting.
    ''' </summary>
    Public Sub Register(ByVal vintProductType As Integer, ByVal vdatInstalled As Date)
        Execute("INSERT INTO REGISTERED_PRODUCT (PRODUCT_GUID, PRODUCT_TYPE_ID, APPLICATION_INSTALLED_DATE) VALUES ('TEST0000-0000-0000-0000-000000000000', " & vintProductType & ", '" & vdatInstalled.ToString("yyyy-MM-dd HH:mm:ss") & "')")
        Settings().Write("appsettings", "PRODUCT_GUID", "TEST0000-0000-0000-0000-000000000000")
    End Sub
End Module
