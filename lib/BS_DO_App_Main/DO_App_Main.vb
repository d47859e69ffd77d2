''' <summary>
''' Work on the database as a whole.
''' </summary>
Public Class DO_App_Main
    ''' <summary>Creates the SQLite file vstrFileName with the tables of the open database, empty.</summary>
    Public Sub CreateExportDatabase(ByVal vstrFileName As String)
        Dim lobjTables As New DataSet
        mobjConnection.Database.ExecuteDataset(mobjConnection.Database.CreateCommand("SELECT sql FROM sqlite_master WHERE type = 'table' AND sql IS NOT NULL"), lobjTables, "TABLES")

        Dim lobjExport As New BS_COMM_CO.Connection
        lobjExport.ConnectionInfo.ConnectionString = "Data Source=" & vstrFileName & ";UTF8Encoding=True;Version=3"
        For Each lobjRow As DataRow In lobjTables.Tables("TABLES").Rows
            lobjExport.Database.ExecuteNonQuery(lobjExport.Database.CreateCommand(CStr(lobjRow("sql"))))
        Next
        lobjExport.Database.ConnectionClose()
    End Sub
End Class
