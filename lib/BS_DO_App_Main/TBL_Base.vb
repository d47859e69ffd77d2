''' <summary>
''' What every table class does over the global connection: fill its typed data set with the rows
''' whose columns hold given values, insert or update a row, delete rows and find the next key.
''' A value of Nothing or DBNull leaves its column out of the condition.
''' </summary>
Public MustInherit Class TBL_Base(Of TDataSet As {DataSet, New})
    Private ReadOnly mstrTableName As String
    Private mobjDataSet As New TDataSet

    Protected Sub New(ByVal vstrTableName As String)
        mstrTableName = vstrTableName
    End Sub

    ''' <summary>The rows the last Populate read.</summary>
    Public ReadOnly Property DataSet() As TDataSet
        Get
            Return mobjDataSet
        End Get
    End Property

    ''' <summary>A command whose text ends in the WHERE clause built for the columns and values.</summary>
    Protected Function CreateCommand(ByVal vstrSQL As String, ByVal vastrColumns() As String, ByVal vaobjValues() As Object) As IDbCommand
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        Dim lobjCommand As IDbCommand = lobjDatabase.CreateCommand(vstrSQL)
        Dim lstrWhere As String = ""
        For lintIndex As Integer = 0 To vastrColumns.Length - 1
            If vaobjValues(lintIndex) IsNot Nothing AndAlso Not IsDBNull(vaobjValues(lintIndex)) Then
                If lstrWhere.Length = 0 Then
                    lstrWhere &= " WHERE "
                Else
                    lstrWhere &= " AND "
                End If
                lstrWhere &= vastrColumns(lintIndex) & " = @W" & lintIndex
                lobjDatabase.AddParameter(lobjCommand, "@W" & lintIndex, vaobjValues(lintIndex))
            End If
        Next
        lobjCommand.CommandText &= lstrWhere
        Return lobjCommand
    End Function

    ''' <summary>Reads the rows whose columns hold the values, in vstrOrderBy order when given.</summary>
    Protected Sub Fill(ByVal vastrColumns() As String, ByVal vaobjValues() As Object, Optional ByVal vstrOrderBy As String = Nothing)
        Dim lobjCommand As IDbCommand = CreateCommand("SELECT * FROM " & mstrTableName, vastrColumns, vaobjValues)
        If vstrOrderBy IsNot Nothing Then lobjCommand.CommandText &= " ORDER BY " & vstrOrderBy
        mobjDataSet = New TDataSet
        mobjConnection.Database.ExecuteDataset(lobjCommand, mobjDataSet, mstrTableName)
    End Sub

    ''' <summary>Reads the rows of the journal together with those of journal 0, which every journal shares.</summary>
    Public Sub PopulateWithShared(ByVal vobjJOURNAL_ID As Object)
        Dim lobjCommand As IDbCommand = mobjConnection.Database.CreateCommand("SELECT * FROM " & mstrTableName & " WHERE JOURNAL_ID IN (0, @W0)")
        mobjConnection.Database.AddParameter(lobjCommand, "@W0", vobjJOURNAL_ID)
        mobjDataSet = New TDataSet
        mobjConnection.Database.ExecuteDataset(lobjCommand, mobjDataSet, mstrTableName)
    End Sub

    ''' <summary>Inserts a row with the values, or updates the row that the key columns find.</summary>
    Protected Sub Save(ByVal vastrColumns() As String, ByVal vastrKeys() As String, ByVal vaobjValues() As Object, ByVal vbolInsert As Boolean)
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        Dim lobjCommand As IDbCommand
        Dim lastrValues(vastrColumns.Length - 1) As String
        For lintIndex As Integer = 0 To vastrColumns.Length - 1
            lastrValues(lintIndex) = "@V" & lintIndex
        Next
        If vbolInsert Then
            lobjCommand = lobjDatabase.CreateCommand("INSERT INTO " & mstrTableName & " (" & String.Join(", ", vastrColumns) & ") VALUES (" & String.Join(", ", lastrValues) & ")")
        Else
            Dim lobjSet As New List(Of String)
            Dim lobjKeyValues As New List(Of Object)
            For lintIndex As Integer = 0 To vastrColumns.Length - 1
                If Array.IndexOf(vastrKeys, vastrColumns(lintIndex)) < 0 Then lobjSet.Add(vastrColumns(lintIndex) & " = " & lastrValues(lintIndex))
            Next
            For Each lstrKey As String In vastrKeys
                lobjKeyValues.Add(vaobjValues(Array.IndexOf(vastrColumns, lstrKey)))
            Next
            lobjCommand = CreateCommand("UPDATE " & mstrTableName & " SET " & String.Join(", ", lobjSet.ToArray), vastrKeys, lobjKeyValues.ToArray)
        End If
        For lintIndex As Integer = 0 To vastrColumns.Length - 1
            lobjDatabase.AddParameter(lobjCommand, "@V" & lintIndex, vaobjValues(lintIndex))
        Next
        lobjDatabase.ExecuteNonQuery(lobjCommand)
    End Sub

    ''' <summary>Deletes the rows whose columns hold the values.</summary>
    Protected Sub Remove(ByVal vastrColumns() As String, ByVal vaobjValues() As Object)
        mobjConnection.Database.ExecuteNonQuery(CreateCommand("DELETE FROM " & mstrTableName, vastrColumns, vaobjValues))
    End Sub

    ''' <summary>The bytes of an image, in the format it was read in (PNG when it was drawn), or the
    ''' value itself when it is not an image.</summary>
    Protected Shared Function ImageBytes(ByVal vobjValue As Object) As Object
        If Not TypeOf vobjValue Is Image Then Return vobjValue
        Dim lobjImage As Image = CType(vobjValue, Image)
        Dim lobjFormat As Imaging.ImageFormat = lobjImage.RawFormat
        If lobjFormat.Equals(Imaging.ImageFormat.MemoryBmp) Then lobjFormat = Imaging.ImageFormat.Png
        Dim lobjStream As New IO.MemoryStream
        lobjImage.Save(lobjStream, lobjFormat)
        Return lobjStream.ToArray
    End Function

    ''' <summary>One more than the highest vstrKey among the rows whose columns hold the values.</summary>
    Protected Function NextKey(ByVal vstrKey As String, ByVal vastrColumns() As String, ByVal vaobjValues() As Object) As Integer
        Return CInt(mobjConnection.Database.ExecuteScalar(CreateCommand("SELECT IFNULL(MAX(" & vstrKey & "), 0) + 1 FROM " & mstrTableName, vastrColumns, vaobjValues)))
    End Function
End Class
