''' <summary>Loads the property weather of a zip file.</summary>
Public Class Weather
    ''' <summary>
    ''' Adds the rows of each DIR_PROPERTY_WEATHER_*.csv file of the zip file to the table of the
    ''' file's name; the first line names the columns, an empty field is NULL. Other entries are
    ''' skipped. When one row fails, none is kept.
    ''' </summary>
    Public Sub ProcessCompressedWeatherFile(ByVal vstrFileName As String)
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        ' The transaction is named so that Prepare attaches it to every command this Database
        ' creates until the commit or rollback below.
        lobjDatabase.TransactionBegin("WEATHER")
        Try
            Using lobjZip As ZipArchive = ZipFile.OpenRead(vstrFileName)
                For Each lobjEntry As ZipArchiveEntry In lobjZip.Entries
                    ' The entry's name is its file name without the folder, matched without regard
                    ' to case. An entry inside a folder of the zip file is therefore loaded too.
                    If lobjEntry.Name.ToUpper.StartsWith("DIR_PROPERTY_WEATHER_") AndAlso lobjEntry.Name.ToUpper.EndsWith(".CSV") Then
                        ' TextFieldParser splits on commas while keeping quoted fields, including
                        ' their commas, whole.
                        Using lobjParser As New FileIO.TextFieldParser(lobjEntry.Open())
                            lobjParser.SetDelimiters(",")
                            Dim lastrColumns() As String = lobjParser.ReadFields()
                            Dim lastrParameters(lastrColumns.Length - 1) As String
                            For lintIndex As Integer = 0 To lastrColumns.Length - 1
                                ' Column names are trimmed and then quoted, so each becomes an
                                ' identifier, not SQL text.
                                lastrColumns(lintIndex) = Quoted(lastrColumns(lintIndex).Trim)
                                lastrParameters(lintIndex) = "@P" & lintIndex
                            Next
                            ' The table is the entry name without ".csv". For example,
                            ' DIR_PROPERTY_WEATHER_X.csv with the header "A,B" gives INSERT INTO
                            ' "DIR_PROPERTY_WEATHER_X" ("A", "B") VALUES (@P0, @P1).
                            Dim lstrSQL As String = "INSERT INTO " & Quoted(Path.GetFileNameWithoutExtension(lobjEntry.Name)) & " (" & String.Join(", ", lastrColumns) & ") VALUES (" & String.Join(", ", lastrParameters) & ")"

                            Do While Not lobjParser.EndOfData
                                Dim lastrValues() As String = lobjParser.ReadFields()
                                ' A fresh command for each row keeps parameters from piling up
                                ' across rows.
                                Dim lobjCommand As IDbCommand = lobjDatabase.CreateCommand(lstrSQL)
                                ' Fields are counted by the header. A shorter row throws and rolls
                                ' everything back, while extra fields are ignored.
                                For lintIndex As Integer = 0 To lastrColumns.Length - 1
                                    Dim lstrValue As String
                                    If lastrValues(lintIndex) = "" Then
                                        ' Nothing becomes DBNull in AddParameter, so an empty
                                        ' field is stored as NULL.
                                        lstrValue = Nothing
                                    Else
                                        lstrValue = lastrValues(lintIndex)
                                    End If
                                    lobjDatabase.AddParameter(lobjCommand, lastrParameters(lintIndex), lstrValue)
                                Next
                                lobjDatabase.ExecuteNonQuery(lobjCommand)
                            Loop
                        End Using
                    End If
                Next
            End Using
            ' The commit comes only after every entry is loaded, so a failure in any file discards
            ' all rows.
            lobjDatabase.TransactionCommit("WEATHER")
        Catch
            lobjDatabase.TransactionRollback("WEATHER")
            ' The error is rethrown after the rollback so that the caller still sees it.
            Throw
        End Try
    End Sub

    ''' <summary>The name as an SQL identifier.</summary>
    Private Function Quoted(ByVal vstrName As String) As String
        ' Embedded double quotes are doubled, so a"b becomes "a""b".
        Return """" & vstrName.Replace("""", """""") & """"
    End Function
End Class
