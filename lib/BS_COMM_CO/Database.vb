''' <summary>
''' Runs commands against the database that the ConnectionInfo names. The connection is opened
''' again whenever it has been closed or disposed, and a command made here joins the named
''' transaction that is open at the time.
''' </summary>
Public Class Database
    Private mobjInfo As ConnectionInfo
    Private mobjConnection As SqliteConnection
    Private mobjTransaction As IDbTransaction
    Private mstrTransactionName As String

    Public Sub New(ByVal vobjInfo As ConnectionInfo)
        mobjInfo = vobjInfo
    End Sub

    ''' <summary>The open connection; a closed or disposed one is replaced by a new open one.</summary>
    Public ReadOnly Property IDbConnection() As IDbConnection
        Get
            If mobjConnection Is Nothing Then
                mobjConnection = New SqliteConnection(mobjInfo.ConnectionString)
                AddHandler mobjConnection.Disposed, AddressOf Connection_Disposed
            End If
            If mobjConnection.State <> ConnectionState.Open Then mobjConnection.Open()
            Return mobjConnection
        End Get
    End Property

    Private Sub Connection_Disposed(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs)
        If vobjSender Is mobjConnection Then
            mobjConnection = Nothing
            mobjTransaction = Nothing
        End If
    End Sub

    Public Sub ConnectionOpen()
        Dim lobjConnection As IDbConnection = IDbConnection
    End Sub

    Public Sub ConnectionClose()
        If mobjConnection IsNot Nothing Then
            mobjTransaction = Nothing
            mobjConnection.Close()
        End If
    End Sub

    ''' <summary>A text command on the open connection, inside the open transaction if any.</summary>
    Public Function CreateCommand(ByVal vstrSQL As String) As IDbCommand
        Dim lobjCommand As IDbCommand = IDbConnection.CreateCommand
        lobjCommand.CommandType = CommandType.Text
        lobjCommand.CommandText = vstrSQL
        Return lobjCommand
    End Function

    ''' <summary>Adds a parameter named vstrName (with its @) holding vobjValue, Nothing as NULL.</summary>
    Public Sub AddParameter(ByVal vobjCommand As IDbCommand, ByVal vstrName As String, ByVal vobjValue As Object)
        Dim lobjParameter As IDbDataParameter = vobjCommand.CreateParameter
        lobjParameter.ParameterName = vstrName
        If vobjValue Is Nothing Then
            lobjParameter.Value = DBNull.Value
        Else
            lobjParameter.Value = vobjValue
        End If
        vobjCommand.Parameters.Add(lobjParameter)
    End Sub

    ''' <summary>Makes sure the command's connection is open and that it joins the open transaction.</summary>
    Private Sub Prepare(ByVal vobjCommand As IDbCommand)
        If vobjCommand.Connection Is Nothing OrElse vobjCommand.Connection IsNot mobjConnection Then
            vobjCommand.Connection = IDbConnection
        ElseIf vobjCommand.Connection.State <> ConnectionState.Open Then
            vobjCommand.Connection.Open()
        End If
        vobjCommand.Transaction = mobjTransaction
    End Sub

    Public Function ExecuteDataset(ByVal vobjCommand As IDbCommand, ByVal robjDataSet As DataSet, ByVal vstrTableName As String) As DataSet
        Prepare(vobjCommand)
        Dim lobjAdapter As New SqliteDataAdapter(CType(vobjCommand, SqliteCommand))
        lobjAdapter.Fill(robjDataSet, vstrTableName)
        Return robjDataSet
    End Function

    Public Function ExecuteNonQuery(ByVal vobjCommand As IDbCommand) As Integer
        Prepare(vobjCommand)
        Return vobjCommand.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar(ByVal vobjCommand As IDbCommand) As Object
        Prepare(vobjCommand)
        Return vobjCommand.ExecuteScalar()
    End Function

    ''' <summary>Writes the added, changed and deleted rows of the table back with the given commands.</summary>
    Public Function UpdateDataset(ByVal vobjCommandDelete As IDbCommand, ByVal vobjCommandInsert As IDbCommand, ByVal vobjCommandSelect As IDbCommand, ByVal vobjCommandUpdate As IDbCommand, ByVal robjDataSet As DataSet, ByVal vstrTableName As String) As Integer
        Dim lobjAdapter As New SqliteDataAdapter
        For Each lobjCommand As IDbCommand In New IDbCommand() {vobjCommandDelete, vobjCommandInsert, vobjCommandSelect, vobjCommandUpdate}
            If lobjCommand IsNot Nothing Then Prepare(lobjCommand)
        Next
        lobjAdapter.DeleteCommand = CType(vobjCommandDelete, SqliteCommand)
        lobjAdapter.InsertCommand = CType(vobjCommandInsert, SqliteCommand)
        lobjAdapter.SelectCommand = CType(vobjCommandSelect, SqliteCommand)
        lobjAdapter.UpdateCommand = CType(vobjCommandUpdate, SqliteCommand)
        Return lobjAdapter.Update(robjDataSet, vstrTableName)
    End Function

    ''' <summary>The DbType for a .NET type name such as "System.Int64".</summary>
    Public Function GetDbType(ByVal vstrTypeName As String) As DbType
        Select Case vstrTypeName
            Case "System.Int16" : Return DbType.Int16
            Case "System.Int32" : Return DbType.Int32
            Case "System.Int64" : Return DbType.Int64
            Case "System.Decimal" : Return DbType.Decimal
            Case "System.Double" : Return DbType.Double
            Case "System.Single" : Return DbType.Single
            Case "System.Boolean" : Return DbType.Boolean
            Case "System.DateTime" : Return DbType.DateTime
            Case "System.Byte[]" : Return DbType.Binary
            Case "System.Guid" : Return DbType.Guid
            Case Else : Return DbType.String
        End Select
    End Function

    Public Sub TransactionBegin(ByVal vstrName As String)
        mobjTransaction = IDbConnection.BeginTransaction()
        mstrTransactionName = vstrName
    End Sub

    Public Sub TransactionCommit(ByVal vstrName As String)
        If mobjTransaction IsNot Nothing AndAlso mstrTransactionName = vstrName Then
            mobjTransaction.Commit()
            mobjTransaction = Nothing
        End If
    End Sub

    ''' <summary>Rolls the named transaction back; nothing happens when it is not open.</summary>
    Public Sub TransactionRollback(ByVal vstrName As String)
        If mobjTransaction IsNot Nothing AndAlso mstrTransactionName = vstrName Then
            mobjTransaction.Rollback()
            mobjTransaction = Nothing
        End If
    End Sub
End Class
