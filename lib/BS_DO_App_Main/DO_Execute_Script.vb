''' <summary>
''' Runs an SQL script shipped inside this library over the global connection, in the transaction
''' that is open at the time.
''' </summary>
Public Class DO_Execute_Script
    ''' <summary>Runs every statement of the script resource named vstrResourceName.</summary>
    Public Sub ProcessFile(ByVal vstrResourceName As String)
        Dim lobjStream As IO.Stream = GetType(DO_Execute_Script).Assembly.GetManifestResourceStream(vstrResourceName)
        If lobjStream Is Nothing Then Throw New Exception("The database script '" & vstrResourceName & "' was not found.")
        Dim lstrScript As String
        Using lobjReader As New IO.StreamReader(lobjStream)
            lstrScript = lobjReader.ReadToEnd
        End Using
        mobjConnection.Database.ExecuteNonQuery(mobjConnection.Database.CreateCommand(lstrScript))
    End Sub
End Class
