' Copies the application's tables into a new SQLite export file and then zips that file. Export
' runs ExportData, which fills the table list, creates the export file through
' CreateExportDatabase, opens a connection to it and copies each table with ExportTable.
' CreateCompressedFile then zips the file and deletes the uncompressed copy. mstrFileName is the
' state these steps share, so ExportData must run before CreateCompressedFile, and a failed export
' deletes the partial file before the error is thrown again.
Imports System.IO
Imports BS_BO_App_Main.[Global]

Public Class Admin
	''' <summary>
	''' Path of the export database. When it is blank, CreateExportDatabase fills in a timestamped
	''' default. It is not cleared afterwards, so later calls reuse the same path unless the caller
	''' resets it.
	''' </summary>
	Public mstrFileName As String = ""
	''' <summary>
	''' Set only after the zip file is confirmed to exist; otherwise it keeps its previous value,
	''' which starts as Nothing.
	''' </summary>
	Public mstrFileName_ZIP As String

    ''' <summary>
    ''' Derives the zip path from mstrFileName by cutting at the last "." and appending ".zip", so
    ''' "C:\x\a.b.exp" becomes "C:\x\a.b.zip". mstrFileName must contain a "."; otherwise
    ''' LastIndexOf returns -1 and Substring throws.
    ''' </summary>
    Public Sub CreateCompressedFile()
		Dim objFileNames() As String
		Dim objCompression As New BS_BO_App_Main.Compression
		Dim strFilenameTemp As String
		Dim strFolder As String

        strFilenameTemp = mstrFileName
		'********************************************
		'Put the path for our database in an array of names with 
		'this name in the application files system.
		ReDim objFileNames(1)
		objFileNames(0) = mstrFileName

		'RELEASE MEMORY
		System.GC.Collect(System.GC.MaxGeneration)
		System.GC.WaitForPendingFinalizers()

		'Compress the database export file
		strFolder = strFilenameTemp.Substring(0, strFilenameTemp.LastIndexOf(".")) 'Take the zip name directly from the database file name (without its extension)
		objCompression.Zip(strFolder & ".zip", objFileNames, True, "")

		'Delete the database export file once compressed
		System.IO.File.Delete(mstrFileName)

		'Make sure the zip file exists before proceeding to pass over the results
        If System.IO.File.Exists(strFolder & ".zip") Then
            mstrFileName_ZIP = strFolder & ".zip"
        End If

    End Sub

    ''' <summary>
    ''' Ensures an Export folder exists under mobjApp.DirLocal, supplies a default file name when
    ''' none is set, and hands file creation to DO_App_Main.CreateExportDatabase.
    ''' </summary>
    Public Sub CreateExportDatabase()
		Dim objDO As New BS_DO_App_Main.DO_App_Main
		Dim strFolder As String

		'Setup the folder where we will put the export sqlite database
		strFolder = mobjApp.DirLocal & "\Export"
		' The folder must exist before the data layer creates the file inside it.
		If Not Directory.Exists(strFolder) = True Then
			Directory.CreateDirectory(strFolder)
		End If

		' strFolder now holds the full default file path. The timestamp has second resolution, so
		' two exports started in the same second get the same default name.
		strFolder = strFolder & "\" & "BUCKSPY-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".exp"

		'If no file path has been set, use the default export path
		If mstrFileName.Trim = "" Then
			mstrFileName = strFolder
		End If

		objDO.CreateExportDatabase(mstrFileName)
	End Sub


	''' <summary>
	''' Fills slots 0 through 72 by position, and ExportData copies the tables in this order. The
	''' caller's array must have an upper bound of at least 72, or an IndexOutOfRangeException is
	''' raised.
	''' </summary>
	Public Sub DefineTableList(ByRef rastrTableNames() As String)
		rastrTableNames(0) = "APP_DATA"
		rastrTableNames(1) = "APP_ENTRY_JOURNAL"
		' Blank slots such as this one (and 27, 56 and 57) are skipped by ExportData. They keep
		' the other tables at fixed indexes.
		rastrTableNames(2) = ""
		rastrTableNames(3) = "APP_ENTRY_LANDMANAGEMENT"
		rastrTableNames(4) = "APP_ENTRY_LANDMANAGEMENT_MI_BURN"
		rastrTableNames(5) = "APP_ENTRY_LANDMANAGEMENT_MI_CROPSPLANTED"
		rastrTableNames(6) = "APP_ENTRY_LANDMANAGEMENT_MI_SOILTEST"
		rastrTableNames(7) = "APP_ENTRY_LANDMANAGEMENT_MI_TIMBERHARVEST"
		rastrTableNames(8) = "APP_ENTRY_LANDMANAGEMENT_PERSONS"
		rastrTableNames(9) = "APP_ENTRY_PERSONAL_GROUP"
		rastrTableNames(10) = "APP_ENTRY_PERSONAL_GROUP_PERSONS"
		rastrTableNames(11) = "APP_ENTRY_PERSONAL_PERSON"
		rastrTableNames(12) = "APP_ENTRY_WILDLIFE_DEER"
		rastrTableNames(13) = "APP_ENTRY_WILDLIFE_DEER__TOTALS"
		rastrTableNames(14) = "APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS"
		rastrTableNames(15) = "APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_HI_BUCK"
		rastrTableNames(16) = "APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_HI_DOE"
		rastrTableNames(17) = "APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK"
		rastrTableNames(18) = "APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_DOE"
		rastrTableNames(19) = "APP_ENTRY_WILDLIFE_DEER_SIGN"
		rastrTableNames(20) = "APP_ENTRY_WILDLIFE_GENERAL"
		rastrTableNames(21) = "APP_ENTRY_WILDLIFE_GENERAL_OBSERVATIONS"
		rastrTableNames(22) = "APP_ENTRY_WILDLIFE_GENERAL_WEATHER"
		rastrTableNames(23) = "APP_ENTRY_WILDLIFE_HARVESTINFO"
		rastrTableNames(24) = "APP_ENTRY_WILDLIFE_LOCATION_STAND"
		rastrTableNames(25) = "APP_ENTRY_WILDLIFE_TURKEY"
		rastrTableNames(26) = "APP_JOURNAL"
		rastrTableNames(27) = ""
		rastrTableNames(28) = "APP_JOURNAL_TEMPORARYINFO"
		rastrTableNames(29) = "APP_JOURNAL_WILDLIFE"
		rastrTableNames(30) = "CODE_ANNOTATION"
		rastrTableNames(31) = "CODE_STANDARD_ESTIMATEDAGE"
		rastrTableNames(32) = "CODE_TYPEDEER"
		rastrTableNames(33) = "CODE_TYPEDEER_SIGN"
		rastrTableNames(34) = "CODE_TYPEENTRY"
		rastrTableNames(35) = "CODE_TYPEJOURNAL"
		rastrTableNames(36) = "CODE_TYPELOCATION"
		rastrTableNames(37) = "CODE_TYPETEMPORARYINFO"
		rastrTableNames(38) = "CODE_TYPETRACKINGNO"
		rastrTableNames(39) = "CODE_WEATHER_BARAMETRICPRESSURESTATES"
		rastrTableNames(40) = "CODE_WEATHER_SKYCONDITIONS"
		rastrTableNames(41) = "CODE_WEATHER_WINDDIRECTIONS"
		rastrTableNames(42) = "CODE_WILDLIFE_TYPEREPORT"
		rastrTableNames(43) = "DIR_CAMERA_MANUFACTURER"
		rastrTableNames(44) = "DIR_CAMERA_MODEL"
		rastrTableNames(45) = "DIR_GENDER"
		rastrTableNames(46) = "DIR_LOCATION"
		rastrTableNames(47) = "DIR_LOCATION_CAMERA"
		rastrTableNames(48) = "DIR_LOCATION_STAND"
		rastrTableNames(49) = "DIR_OCCASION"
		rastrTableNames(50) = "DIR_PERSON"
		rastrTableNames(51) = "DIR_PERSON_IMAGES"
		rastrTableNames(52) = "DIR_PERSON_PERSONAL"
		rastrTableNames(53) = "DIR_PERSON_PERSONAL_CHILDREN"
		rastrTableNames(54) = "DIR_PROPERTY"
		rastrTableNames(55) = "DIR_PROPERTY_IMAGES"
		rastrTableNames(56) = ""
		rastrTableNames(57) = ""
		rastrTableNames(58) = "DIR_TASKTYPE"
		rastrTableNames(59) = "DIR_TRACKING_NOS"
		rastrTableNames(60) = "DIR_TYPECROP"
		rastrTableNames(61) = "DIR_TYPEFERTILIZER"
		rastrTableNames(62) = "DIR_WEAPON"
		rastrTableNames(63) = "DIR_WEAPON_AMMO"
		rastrTableNames(64) = "DIR_WILDLIFE"
		rastrTableNames(65) = "DIR_WILDLIFE_REPORTS"
		rastrTableNames(66) = "DIR_WILDLIFE_REPORTS_PROPERTYSUMMARY"
		rastrTableNames(67) = "REGISTERED_PRODUCT"
		rastrTableNames(68) = "REGISTERED_PRODUCT_TYPES"
		rastrTableNames(69) = "APP_DATA_IMAGES"
		rastrTableNames(70) = "DIR_PROPERTY_WEATHER_FORECAST"
		rastrTableNames(71) = "DIR_PROPERTY_WEATHER_DAILY"
		rastrTableNames(72) = "DIR_PROPERTY_WEATHER_HOURLY"
	End Sub

	''' <summary>
	''' Order matters: CreateCompressedFile reads the mstrFileName that ExportData may have just
	''' defaulted.
	''' </summary>
	Public Sub Export()
		ExportData()
		CreateCompressedFile()
	End Sub

    Public Sub ExportData()
        Dim objConnection As New BS_COMM_CO.Connection
        ' A bound of 73 gives 74 slots; slot 73 is never filled and the loop stops at intUBound.
        Dim astrTableNames(73) As String
        Dim intUBound As Integer
        Dim intIndex As Integer
        Dim strConnectionString As String
        Dim err As Exception
        Dim errExisting As Exception

        Try
            ' Must equal the last index DefineTableList fills. Adding a table means changing this
            ' value, DefineTableList and the array size together.
            intUBound = 72

            DefineTableList(astrTableNames)
            CreateExportDatabase()

			' The destination is the SQLite file just created, opened with UTF-8 encoding.
			strConnectionString = "Data Source=" & mstrFileName & ";UTF8Encoding=True;Version=3"
			objConnection.ConnectionInfo.ServerType = "SQLITE"
			objConnection.ConnectionInfo.ConnectionString = strConnectionString
            objConnection.Database.ConnectionOpen()

            ' Pumps the Windows message queue before and during the copy so the UI stays
            ' responsive.
            System.Windows.Forms.Application.DoEvents()
            For intIndex = 0 To intUBound
                System.Windows.Forms.Application.DoEvents()
                ' Empty names are placeholders from DefineTableList and produce no query.
                If Not astrTableNames(intIndex) = "" Then
                    ExportTable(objConnection, "SELECT * FROM " & astrTableNames(intIndex), astrTableNames(intIndex))
                End If
            Next intIndex

			'If there any problems saving specific tables, add those individually here.
			ExportTable(objConnection, "SELECT COMMENT,ENTRY_ID,IMAGE_ID,IMAGE_SEQ,JOURNAL_ID,ORIG_DATE_CR,ORIG_DATE_MO,ORIG_DIRECTORY,ORIG_FILENAME,ORIG_SIZE,SYNC_DATE_LC, SYNC_DATE_ORIG, SYNC_GUID,TIME_OF_DAY FROM APP_ENTRY_JOURNAL_IMAGES", "APP_ENTRY_JOURNAL_IMAGES")
			' These two tables are copied with fixed column lists instead of SELECT *, so only the
			' named columns reach the export file.
			ExportTable(objConnection, "SELECT IMAGE_ID,JOURNAL_ID,ORIG_DATE_CR,ORIG_DATE_MO,ORIG_DIRECTORY,ORIG_FILENAME,ORIG_SIZE,SYNC_DATE_LC, SYNC_DATE_ORIG, SYNC_GUID FROM APP_JOURNAL_IMAGES", "APP_JOURNAL_IMAGES")

			objConnection.Database.ConnectionClose()
            objConnection.Database = Nothing
            objConnection = Nothing

        Catch err
			' Cleanup on failure: each step is wrapped so that a second error cannot hide the
			' original one, which is thrown again at the end.
			Try
				objConnection.Database.ConnectionClose()
			Catch
			End Try

			Try
				'Make sure the database is not in a locked state (i.e. remove read-only)
				objConnection = Nothing
				' Clears attributes such as read-only so the delete that follows can succeed; this
				' leaves no half-written export behind.
				System.IO.File.SetAttributes(mstrFileName, FileAttributes.Normal)

				Try
					'Remove the existing database file.
					System.IO.File.Delete(mstrFileName)
				Catch
					'Do nothing...this is OK at this point
				End Try
			Catch errExisting
				'Do nothing...this is OK at this point
			End Try

			Throw err
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole result of vstrSQL from mobjConnection into a DataSet and closes that
    ''' connection. It then builds a parameterized INSERT and applies it to the destination through
    ''' UpdateDataset. The destination table must already exist in the export file with matching
    ''' column names.
    ''' </summary>
    Public Sub ExportTable(ByRef robjConnection_Destination As BS_COMM_CO.Connection, ByVal vstrSQL As String, ByVal vstrTableName As String)
        Dim objDatasource As BS_COMM_CO.Database
        Dim objCommand_Source As System.Data.IDbCommand
        Dim objCommand_Destination_Insert As System.Data.IDbCommand
        Dim objCommand_Destination_Select As System.Data.IDbCommand
        Dim objColumn As DataColumn
        Dim objRow As DataRow
        Dim objDataset_Source As System.Data.DataSet
        Dim objDataSet_Destination As System.Data.DataSet
        Dim blnStarted As Boolean
        Dim strColumns As String = Nothing
        Dim strColumns_Params As String = Nothing
        Dim objParameter As System.Data.IDbDataParameter

        ' The source is always mobjConnection, not the destination passed in.
        objDatasource = mobjConnection.Database

        objCommand_Source = objDatasource.IDbConnection.CreateCommand
        With objCommand_Source
            .CommandType = CommandType.Text
            .CommandText = vstrSQL
        End With

        objDataset_Source = New DataSet
        Call objDatasource.ExecuteDataset(objCommand_Source, objDataset_Source, vstrTableName)

        objCommand_Source.Connection.Close()
        objCommand_Source.Dispose()

        objDatasource.ConnectionClose()
        objDatasource.IDbConnection.Dispose()

        objCommand_Source = Nothing
        objDatasource = Nothing

        'Loop through the returned columns to create the insert string columns and parameters
        objDatasource = robjConnection_Destination.Database

        ' The INSERT command is built on the destination connection so that its parameters belong
        ' to that provider.
        objCommand_Destination_Insert = objDatasource.IDbConnection.CreateCommand

        blnStarted = False
        ' Builds matching column and parameter lists, skipping byte-array columns, so binary data
        ' is never copied. For columns ID (Int32), NAME (String) and PHOTO (Byte[]), the lists
        ' become "ID,NAME" and "@ID,@NAME".
        For Each objColumn In objDataset_Source.Tables(vstrTableName).Columns
            If Not objColumn.DataType.ToString = "System.Byte[]" Then
                ' blnStarted places commas only between entries, never before the first one.
                If blnStarted = True Then
                    strColumns = strColumns & ","
                    strColumns_Params = strColumns_Params & ","
                End If

                'Build list of columns for insert command text
                strColumns = strColumns & objColumn.ColumnName

                'Build list of parameters for _Create command text
                strColumns_Params = strColumns_Params & "@" & objColumn.ColumnName
                blnStarted = True

                'Add the parameter the _Create command parameter list
                objParameter = objCommand_Destination_Insert.CreateParameter
                ' GetDbType maps the .NET type name, for example "System.String", to the
                ' parameter's DbType.
                objParameter.DbType = objDatasource.GetDbType(objColumn.DataType.ToString)
                objParameter.ParameterName = "@" & objColumn.ColumnName
                ' SourceColumn tells the update which row column supplies each parameter's value.
                objParameter.SourceColumn = objColumn.ColumnName
                objCommand_Destination_Insert.Parameters.Add(objParameter)
            End If
        Next objColumn

        With objCommand_Destination_Insert
            .CommandType = CommandType.Text
            .CommandText = "INSERT INTO " & vstrTableName & " (" & strColumns & ") VALUES (" & strColumns_Params & ")"

        End With

        ' Uses the same column list as the INSERT, so the SELECT that UpdateDataset receives
        ' describes exactly the inserted columns.
        objCommand_Destination_Select = objDatasource.IDbConnection.CreateCommand
        With objCommand_Destination_Select
            .CommandType = CommandType.Text
            .CommandText = "SELECT " & strColumns & " FROM " & vstrTableName
        End With

        'LOOP THROUGH DATATABLE, CREATING NEW OBJECT WITH 
        objDataSet_Destination = New DataSet
        ' Clone copies only the schema, with no rows. It replaces the DataSet created on the line
        ' above.
        objDataSet_Destination = objDataset_Source.Clone

        For Each objRow In objDataset_Source.Tables(0).Rows
            ' LoadDataRow with acceptChanges False leaves each row in the Added state, which is
            ' what makes UpdateDataset run the INSERT for it. An empty source table therefore
            ' inserts nothing.
            objDataSet_Destination.Tables(0).LoadDataRow(objRow.ItemArray, False)
        Next

        'Insert the records into target database
        Call robjConnection_Destination.Database.UpdateDataset(Nothing, objCommand_Destination_Insert, objCommand_Destination_Select, Nothing, objDataSet_Destination, vstrTableName)

        ' Both DataSets hold full copies of the table, so they are released before the next table
        ' is processed.
        objDataset_Source.Dispose()
        objDataSet_Destination.Dispose()
        objDataset_Source = Nothing
        objDataSet_Destination = Nothing

        objCommand_Destination_Insert.Dispose()
        objCommand_Destination_Select.Dispose()

        objDatasource.ConnectionClose()
        objDatasource.IDbConnection.Dispose()

        objCommand_Destination_Insert = Nothing
        objCommand_Destination_Select = Nothing

        objDatasource = Nothing
    End Sub

End Class
