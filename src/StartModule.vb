Option Explicit On 
Option Strict On

Imports System.IO
Imports BS_BO_App_Main

''' <summary>
''' Start-up steps for the application: single-instance check, file and database clean-up, versioned
''' database updates, connection set-up, default configuration extraction and loading of stored
''' preferences.
''' </summary>
Module StartModule
    '-------------------------------------------------------------------------------
	' Application Constants.
	'   ConstStrPRODUCT_TYPE_DEFAULT    = Used when file is for any product or only one product.
	'-------------------------------------------------------------------------------
    Public Const mConstStrPRODUCT_TYPE_DEFAULT As String = "1000"

    ''' <summary>
    ''' Entry point. When another copy already has a window with the application title, that window
    ''' is brought forward and no new main form is created.
    ''' </summary>
    Public Sub Main()
        '----------------------------------------------------------------------------
        ' Check if the application is open and bring that into focus.
        '----------------------------------------------------------------------------
        If Not IsApplicationOpen() Then
            ' Create and display the Menu Form("mdpMain").
            '---------------------------------------------
            Dim mfrmMain As System.Windows.Forms.Form = New mdpMain
            Application.Run(mfrmMain)
        End If

    End Sub

    ''' <summary>
    ''' Purges stale files and then runs the clean-up SQL resource. Any exception is reported
    ''' through HandleError rather than rethrown, so start-up continues.
    ''' </summary>
    Public Sub Execute_CleanUp()
        '----------------------------------------------------------------------------
        ' Doing some house cleaning in physical internal files and directories.
        '----------------------------------------------------------------------------
        Dim mCtlProgress As New BS_COMM_DIALOGS.DlgProgressIndicator

        Try
            ' Show user what is happening.
            mCtlProgress.ctlMessageInfo.Text = "Please wait while."
            mCtlProgress.TopMost = True
            mCtlProgress.ctlAuto.Enabled = True
            mCtlProgress.Show()

            ' Clean up files.
            Execute_CleanUp_Files()

            ' This runs only after the file purge; if a delete throws, control jumps to the Catch
            ' and this script is skipped.
            Dim mobjScript As New BS_DO_App_Main.DO_Execute_Script
            mobjScript.ProcessFile("BS_DO_App_Main.DBS_CleanUp.sql")

            ' Hide the user feedback form.
            mCtlProgress.Close()
        Catch mobjException As Exception
            ' Hide the user feedback form.
            If mCtlProgress.Visible = True Then mCtlProgress.Close()
            ' Handle the error.
            mobjApp.HandleError(mobjException, mobjApp.mobjFormMain)
        End Try

    End Sub

    ''' <summary>
    ''' Each index ties a directory, a file pattern and an optional cut-off date. A Nothing date
    ''' deletes every matching file whatever its age.
    ''' </summary>
    Private Sub Execute_CleanUp_Files()
        '----------------------------------------------------------------------------
        ' Cleaning up internal file directories and purging stale files.
        '----------------------------------------------------------------------------
        Dim mintIntegerPosition As Integer
        ' Each array has six slots (0 to 5), but only 0 to 4 are filled and visited by the loop. A
        ' new entry needs all three arrays filled and the loop bound raised.
        Dim marrProcessDate(5) As Object
        Dim marrDirectory(5) As String
        Dim marrFileType(5) As String
        Dim mstrDirectoryPath As String
        Dim mcolRecursiveFiles As Stack
        Dim mstrFileName As String
        Dim mFlagDeleted As Boolean
        Dim mDateModified As Date

        ' Define the process for the cleaning each directory.
        '   If there is a processing date at the same position, then we will check the file
        '     date and time.
        '   If the position of processing date is empty, then we will not check the file
        '     date and time and process the file for deletion.
        '
        '---------------------------------------------------------------------------
        marrDirectory(0) = Environment.GetEnvironmentVariable("TEMP")
        marrFileType(0) = "*.jpeg"
        marrDirectory(1) = mobjApp.DirTemp
        marrFileType(1) = "*.jpeg"
        marrDirectory(2) = mobjApp.DirLocal & "\ERRORS"
        marrFileType(2) = "*.txt"
        marrDirectory(3) = mobjApp.DirLocal & "\Export"
        marrFileType(3) = "*.exp"
        marrDirectory(4) = mobjApp.DirLocal & "\Profiles"
        marrFileType(4) = "*.config"
        ' TEMP and DirTemp images carry no date, so every matching jpeg there is deleted on each
        ' run.
        marrProcessDate(0) = Nothing
        marrProcessDate(1) = Nothing
        ' The cut-off is measured from the moment of the run. A file last written 16 days ago is
        ' deleted; one written 14 days ago is kept.
        marrProcessDate(2) = DateAdd(DateInterval.Day, -15, DateTime.Now)
        marrProcessDate(3) = DateAdd(DateInterval.Day, -15, DateTime.Now)
        marrProcessDate(4) = DateAdd(DateInterval.Day, -15, DateTime.Now)

        ' Review each registered file to clean up.
        '----------------------------------------------------------------------------
        For mintIntegerPosition = 0 To 4
            ' An unset TEMP variable gives Nothing, and Directory.Exists returns False for it, so
            ' that entry is skipped rather than failing.
            If Directory.Exists(marrDirectory(mintIntegerPosition)) Then

                mcolRecursiveFiles = New Stack()
                mstrDirectoryPath = Path.Combine(marrDirectory(mintIntegerPosition), marrFileType(mintIntegerPosition))
                mobjApp.SearchDirectoryForFiles(mcolRecursiveFiles, mstrDirectoryPath, False)

                For Each mstrFileName In mcolRecursiveFiles

                    ' The file may have disappeared since the listing was built, so it is checked
                    ' again before any attribute or delete call.
                    If File.Exists(mstrFileName) Then

                        mFlagDeleted = True

                        '   Check date if provided.
                        ' - - - - - - - - - - - - - -
                        If marrProcessDate(mintIntegerPosition) IsNot Nothing Then
                            If IsDate(marrProcessDate(mintIntegerPosition)) Then
                                mDateModified = File.GetLastWriteTime(mstrFileName)
                                ' A file written on or after the cut-off is kept. Only strictly
                                ' older files are removed.
                                If mDateModified >= CDate(marrProcessDate(mintIntegerPosition)) Then
                                    mFlagDeleted = False
                                End If
                            End If
                        End If

                        '   Set file attributes to Normal so it can be deleted.
                        ' - - - - - - - - - - - - - - - - - - - - - - - - - - -
                        If mFlagDeleted Then
                            ' File.Delete throws on a read-only file, so the attributes are
                            ' cleared first.
                            File.SetAttributes(mstrFileName, FileAttributes.Normal)
                            ' A delete failure is not caught here. It ends the whole purge,
                            ' including any remaining directories.
                            File.Delete(mstrFileName)
                        End If

                    End If
                    '----------------------------------------------------------------------------
                Next

            End If
        Next

    End Sub

    ''' <summary>
    ''' Shows progress while update scripts run. Errors are reported, not rethrown, so the caller
    ''' carries on with whatever version the database reached.
    ''' </summary>
    Public Sub Execute_UpdateDatabase()
        '---------------------------------------------------------------------------
        ' Review database version and check for updates.
        ' Conditionally, run the update.
        '---------------------------------------------------------------------------
        Dim CtlProgress As New BS_COMM_DIALOGS.DlgProgressIndicator

        Try
            ' Show user what is happening.
            CtlProgress.ctlMessageInfo.Text = "Please wait while the database is checked for consistency and updated."
            CtlProgress.TopMost = True
            CtlProgress.ctlAuto.Enabled = True
            CtlProgress.Show()

            ' Set the cursor to userwait on main form.
            If mobjApp IsNot Nothing AndAlso mobjApp.mobjFormMain IsNot Nothing Then Cursor.Current = Cursors.WaitCursor

            ' Update the database with query scripts.
            ' - - - - - - - - - - - - - - - - - - - -
            Execute_UpdateDatabase_Scripts()

            ' Close the progress form.
            CtlProgress.Close()

            ' Set the cursor to default on main form.
            If mobjApp IsNot Nothing AndAlso mobjApp.mobjFormMain IsNot Nothing Then Cursor.Current = Cursors.Default
        Catch mobjException As Exception
            ' Hide the user feedback form.
            If CtlProgress.Visible = True Then CtlProgress.Close()

            ' Set the cursor to default on main form.
            If mobjApp IsNot Nothing AndAlso mobjApp.mobjFormMain IsNot Nothing Then Cursor.Current = Cursors.Default

            ' Handle the error.
            mobjApp.HandleError(mobjException, mobjApp.mobjFormMain)
        End Try

    End Sub

    ''' <summary>
    ''' Applies every bundled script whose version is newer than the stored database version, in
    ''' array order. Each script runs in its own transaction.
    ''' </summary>
    Private Sub Execute_UpdateDatabase_Scripts()
        '----------------------------------------------------------------------------
        ' Update the database with query scripts.
        ' Version - the version of each script, oldest first.
        ' ScriptName - the resource name of the script at the same position.
        '----------------------------------------------------------------------------
        Dim marrDatabaseVer As String()
        Dim marrVersionScripts(10) As String
        Dim marrNameScripts(10) As String
        Dim mstrDatabaseVer As String
        Dim marrScriptVer As String()
        Dim mintScriptVer As Integer
        Dim mintScriptCount As Integer
        Dim mobjScript As BS_DO_App_Main.DO_Execute_Script

        ' Versions must stay in ascending order, with the script name at the same index. Scripts
        ' run in the order listed here, not sorted.
        marrVersionScripts(0) = "1.00.0001"
        marrVersionScripts(1) = "1.00.0002"
        marrVersionScripts(2) = "1.01.0003"
        marrVersionScripts(3) = "1.01.0004"
        marrVersionScripts(4) = "1.01.0005"
        marrVersionScripts(5) = "1.01.0006"
        marrVersionScripts(6) = "1.01.0007"
        marrVersionScripts(7) = "1.01.0008"
        marrVersionScripts(8) = "1.01.0009"
        marrVersionScripts(9) = "1.01.0010"
        marrNameScripts(0) = "BS_DO_App_Main.DBU_1.00.0001.sql"
        marrNameScripts(1) = "BS_DO_App_Main.DBU_1.00.0002.sql"
        marrNameScripts(2) = "BS_DO_App_Main.DBU_1.01.0003.sql"
        marrNameScripts(3) = "BS_DO_App_Main.DBU_1.01.0004.sql"
        marrNameScripts(4) = "BS_DO_App_Main.DBU_1.01.0005.sql"
        marrNameScripts(5) = "BS_DO_App_Main.DBU_1.01.0006.sql"
        marrNameScripts(6) = "BS_DO_App_Main.DBU_1.01.0007.sql"
        marrNameScripts(7) = "BS_DO_App_Main.DBU_1.01.0008.sql"
        marrNameScripts(8) = "BS_DO_App_Main.DBU_1.01.0009.sql"
        marrNameScripts(9) = "BS_DO_App_Main.DBU_1.01.0010.sql"

        ' Get the current version of the Database
        ' Expecting the version number to be in this format "#.##.####"
        '   First part being the major version - greater than zero.
        '   Second part being the minor version - greater than zero.
        '   Third part being the build version - greater than zero
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
        InfoRefresh_DatabaseData("PRODUCT_DB_VERSION", mstrDatabaseVer)
        ' "1.01.0003" splits into "1", "01", "0003", and CInt reads these as 1, 1, 3. The stored
        ' version is read once, before the loop, so every script is compared against the starting
        ' version. With no PRODUCT_DB_VERSION row the string stays Nothing and Split raises an
        ' exception. With fewer than three parts the index lookups raise one.
        marrDatabaseVer = mstrDatabaseVer.Split(".".ToCharArray)
        ' Validate the version level and if not numeric then it is invalid.
        If IsNumeric(marrDatabaseVer(0)) = False Or _
           IsNumeric(marrDatabaseVer(1)) = False Or _
           IsNumeric(marrDatabaseVer(2)) = False Then Throw New Exception("The current database version for the application is invalid.")

        ' Build each script and execute to update the database.
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - -
        mintScriptCount = marrVersionScripts.GetUpperBound(0) - 1
        ' Arrays declared (10) have an upper bound of 10, so the loop runs 0 to 9, the ten entries
        ' filled above. Comparison is major first, then minor, then build. For a database at
        ' 1.01.0004, script 1.01.0005 runs (4 < 5), while 1.00.0002 does not (minor 0 < 1).
        For mintScriptVer = 0 To mintScriptCount
            ' Prevent the user interface from locking up.
            ' -------------------------------------------
            Application.DoEvents()

            ' Format the raw script version to major, minor and build.
            ' --------------------------------------------------------
            marrScriptVer = marrVersionScripts(mintScriptVer).Split(".".ToCharArray)

            ' Validate the version level and if not numeric then it is invalid.
            If IsNumeric(marrScriptVer(0)) = False Or _
               IsNumeric(marrScriptVer(1)) = False Or _
               IsNumeric(marrScriptVer(2)) = False Then Throw New Exception("The current version for the database update is invalid.")

            ' Compare current database version with script version to make determine if the database
            '   should be updated with the script.
            ' ------------------------------------------------------------------------------------------
            If CInt(marrDatabaseVer(0)) < CInt(marrScriptVer(0)) Or _
               (CInt(marrDatabaseVer(0)) = CInt(marrScriptVer(0)) And CInt(marrDatabaseVer(1)) < CInt(marrScriptVer(1))) Or _
               (CInt(marrDatabaseVer(0)) = CInt(marrScriptVer(0)) And CInt(marrDatabaseVer(1)) = CInt(marrScriptVer(1)) And CInt(marrDatabaseVer(2)) < CInt(marrScriptVer(2))) Then

                ' Update the database using a script inside a transaction.
                '-------------------------------------------------------------------------------------------
                Try
                    ' Begin Transaction
                    '---------------------------------------------------------------------------
                    mobjConnection.Database.TransactionBegin("UPDATE_DATABASE")

                    ' A failing script is rolled back and rethrown. Scripts already committed stay
                    ' applied, and later scripts are not attempted.
                    mobjScript = New BS_DO_App_Main.DO_Execute_Script
                    mobjScript.ProcessFile(marrNameScripts(mintScriptVer))

                    ' Commit Transaction
                    '---------------------------------------------------------------------------
                    mobjConnection.Database.TransactionCommit("UPDATE_DATABASE")
                Catch objException As Exception
                    ' Rollback Transaction
                    '---------------------------------------------------------------------------
                    mobjConnection.Database.TransactionRollback("UPDATE_DATABASE")

                    Throw objException
                End Try

            End If
        Next

    End Sub

    ''' <summary>
    ''' Looks up one application value by key. The caller sets a default in rstrValue first; it is
    ''' replaced only when a row exists and its value is not null. Only the first row is read.
    ''' </summary>
    Public Sub InfoRefresh_DatabaseData(ByVal vstrKey As String, ByRef rstrValue As String)
        '---------------------------------------------------------------------------
        ' Get some basic formatting for use in assigning names and other values.
        '---------------------------------------------------------------------------
        Dim mTblAppData As New BS_DO_App_Main.TBL_APP_DATA
        Dim mDataRow As BS_DO_App_Main.DS_APP_DATA.APP_DATARow

        '-----------------------------------------------------
        ' Population the source dataset table from a database table.
        '-----------------------------------------------------
        mTblAppData.Populate(vstrKey)

        '-----------------------------------------------------
        ' Review the data just populated into a dataset.
        '-----------------------------------------------------
        ' If there is NO row the value is left unchanged, else it is set from the first row.
        '-----------------------------------------------------
        If mTblAppData.DataSet.Tables(0).Rows.Count > 0 Then
            ' Assume only one row needs to be returned in the dataset.
            mDataRow = CType(mTblAppData.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_APP_DATA.APP_DATARow)
            ' A null APP_VALUE is treated like a missing row and keeps the caller's default.
            If mDataRow.IsAPP_VALUENull = False Then
                rstrValue = mDataRow.APP_VALUE
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when at least one other process shares this executable's name and a window
    ''' titled with the application title is found. That window is then restored and brought
    ''' forward.
    ''' </summary>
    Public Function IsApplicationOpen() As Boolean
        '----------------------------------------------------------------------------
        ' If the application is open then bring it into focus.
        '----------------------------------------------------------------------------
        Dim mintWindowHandle As Integer
        Dim mintContinue As Integer
        Dim marrProcesses As Array
        Dim mstrApplicationTitle As String

        Try
            ' If the lookup throws, the array stays Nothing and the function returns False.
            marrProcesses = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)
        Catch mobjException As InvalidOperationException
            ' No processes.
        End Try

        'Check if Application is already loaded into Memory.
        '----------------------------------------------------------------------------
        If Not marrProcesses Is Nothing AndAlso marrProcesses.GetUpperBound(0) > 0 Then

            mstrApplicationTitle = mobjApp.ApplicationTitle

            ' Search for the Application's main window.
            ' - - - - - - - - - - - - - - - - - - - - -
            mintWindowHandle = Win32API.FindWindow(Nothing, mstrApplicationTitle)
            ' A same-named process without a matching window leaves the result False, so a second
            ' copy still opens.
            If mintWindowHandle <> 0 Then
                ' Ensure the window is not minimized, and if it is, then restore it.
                ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
                mintContinue = Win32API.ShowWindow(mintWindowHandle, 9)

                ' Set the application to be in the foreground and activate it.
                ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
                mintContinue = Win32API.SetForegroundWindow(mintWindowHandle)

                ' Another instance is already open.
                IsApplicationOpen = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads DATABASE_PATH from App_Main.exe.ini in DirLocal, falling back to DirLocal itself, and
    ''' opens a new SQLite connection. mobjConnection must already hold an object on entry, since
    ''' its Database property is cleared before it is replaced.
    ''' </summary>
    Public Sub SetupDBConnection()
        '---------------------------------------------------------------------------
        ' Application Database Connection Information
        '   Open a connection to the global database used by all modules within the application.
        '   Notes:
        '     a) if using SQLite we need to know the location of the database files - NOT windows registry.
        '
        '   Order of Milestones for Application Information Resource
        '     1) Application Configuration - ../appsettings.ini
        '     2) Database Connection Information
        '---------------------------------------------------------------------------
        Dim mobjINI As New _
           BS_BO_App_Main.INIFile
        Dim mstrConn As String
        Dim mstrDbPath As String

        mobjINI.mstrINIFileName = "App_Main.exe.ini"
        mobjINI.mstrINIFilePath = mobjApp.DirLocal
        '------------------------------------------------------------------------------------
        ' Get the application data relative directory (if any) for the database storage.
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
        mstrDbPath = mobjINI.Read("appsettings", _
        "DATABASE_PATH", "")

        ' Check for a database path.
        ' - - - - - - - - - - - - - - - 
        If mstrDbPath.Length = 0 Then
            mobjINI.mstrINIFileName = "App_Main.exe.ini"
            mobjINI.mstrINIFilePath = mobjApp.DirLocal
            ' Ensure some database path is set.
            ' - - - - - - - - - - - - - - - - 
            mobjINI.Write("appsettings", "DATABASE_PATH", _
            mobjApp.DirLocal)
            ' The fallback is written to the INI first, so later starts read the same path.
            mstrDbPath = mobjApp.DirLocal
        End If

        ' Connect to SQLite database...
        '---------------------------------------------------------------------------
        ' Note
        '   The general database property is set to null, nothing.
        '   Then, the connection object is disposed by setting to nothing
        '     then, calling the garbage collector.
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - -
        mobjConnection.Database = Nothing
        mobjConnection = Nothing

        ' Clear the garbage to recover memory used by the previous connection.
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
        GC.Collect()

        ' Initialize a new connection object.
        ' - - - - - - - - - - - - - - - - - - -
        mobjConnection = New BS_COMM_CO.Connection

        ' Connection configuration can be customized here
        ' to reflect where the SQLite file will be located.
        ' - - - - - - - - - - - - - - - - - - - - - - - - -
        mstrConn = "Data Source=" & mstrDbPath & "\BUCKSPY.db" & _
                      ";UTF8Encoding=True;Version=3"
        ' For a path D the string becomes "Data Source=D\BUCKSPY.db;UTF8Encoding=True;Version=3".
        ' The path is used as stored, with no trailing separator expected.
        mobjConnection.ConnectionInfo.ServerType = "SQLITE"
        mobjConnection.ConnectionInfo.ConnectionString = mstrConn
        ' Set the application's directory where we want to store the database.
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
        mobjApp.DirDatabase = mstrDbPath

        ' Now, open the connection to complete the steps of connection information.
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
        mobjConnection.Database.ConnectionOpen()

    End Sub

    ''' <summary>
    ''' Writes the embedded default BuckSpy.config to DirLocal only when no file exists there, so an
    ''' existing user copy is never overwritten.
    ''' </summary>
    Public Sub SetupConfigFile()
        '---------------------------------------------------------------------------
        ' System Product Setup - Application Configuration.
        '   Extract the configuration file to the application's data files directory.
        '---------------------------------------------------------------------------
        Dim mstrFilePath As String
        Dim mExecutingAssembly As Reflection.Assembly
        Dim mResourceStream As IO.Stream
        Dim mbytArray() As Byte
        Dim mFile As IO.FileStream

        ' Get the users's application data directory.
        ' - - - - - - - - - - - - - - - - - - - - - -
        mstrFilePath = mobjApp.DirLocal

        ' Test for the existence of the configuration file.
        ' - - - - - - - - - - - - - - - - - - - - - - - - -
        If IO.File.Exists(mstrFilePath & "\BuckSpy.config") = False Then
            ' Load the resource stream.
            ' - - - - - - - - - - - - -
            mExecutingAssembly = System.Reflection.Assembly.GetExecutingAssembly
            ' The manifest name must match the embedded resource exactly.
            ' GetManifestResourceStream returns Nothing when it does not, which leads to the
            ' exception below.
            mResourceStream = mExecutingAssembly.GetManifestResourceStream("App_Main.BuckSpy.config")

            ' Transfer the resource stream to the new file.
            ' - - - - - - - - - - - - - - - - - - - - - - - -
            If mResourceStream IsNot Nothing Then
                ' ReDim takes an upper bound, so a 100-byte resource gets a 101-element array.
                ' Only the first 100 bytes are written.
                ReDim mbytArray(CInt(mResourceStream.Length))
                mResourceStream.Read(mbytArray, 0, CInt(mResourceStream.Length))
                ' CreateNew throws if the file has appeared since the existence check.
                mFile = New IO.FileStream(mstrFilePath & "\BuckSpy.config", IO.FileMode.CreateNew)
                mFile.Write(mbytArray, 0, CInt(mResourceStream.Length))
                mFile.Close()
                mFile = Nothing
                mResourceStream.Close()
                mResourceStream = Nothing
            Else
                ' If something happened and the resource stream was not found then we 
                '   need to throw an error to the caller to capture the error.
                ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
                Throw New Exception("Unable to create the configuration file.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads entry preferences from stored values. Each default is set before the lookup and
    ''' survives when the key is absent.
    ''' </summary>
    Public Sub SetupGlobalAppValues()
        Dim mstrValue As String

        ' Review the product values stored at the database and make appropriate changes.
        ' -------------------------------------------------------------------------
        mstrValue = "False"
        InfoRefresh_DatabaseData("APPLICATION_TIMEENTRY", mstrValue)
        ' CBool accepts "True", "False" or numeric text. Any other stored text raises
        ' InvalidCastException, which is not caught here.
        mobjApp.FlagEntryExactTime = CBool(mstrValue)

        mstrValue = "True"
        InfoRefresh_DatabaseData("APPLICATION_GPSENTRY", mstrValue)
        mobjApp.FlagEntryDecimalDegrees = CBool(mstrValue)

        mstrValue = "False"
        InfoRefresh_DatabaseData("APPLICATION_GPSENTRY_DM", mstrValue)
        mobjApp.FlagEntryDecimalMinutes = CBool(mstrValue)

    End Sub

End Module
