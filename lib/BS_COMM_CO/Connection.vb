''' <summary>
''' A connection description (server type and connection string) and the Database object that
''' works over it. The Database is made on first use and made again after it is set to Nothing.
''' </summary>
Public Class Connection
    Public ConnectionInfo As New ConnectionInfo
    Private mobjDatabase As Database

    Public Property Database() As Database
        Get
            If mobjDatabase Is Nothing Then mobjDatabase = New Database(ConnectionInfo)
            Return mobjDatabase
        End Get
        Set(ByVal vobjValue As Database)
            mobjDatabase = vobjValue
        End Set
    End Property
End Class

Public Class ConnectionInfo
    Public ServerType As String = "SQLITE"
    Public ConnectionString As String = ""
End Class
