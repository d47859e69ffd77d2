''' <summary>
''' The two objects every part of the program shares: the application's state and the database
''' connection. Each is made on first use, and made again if it has been set to Nothing.
''' </summary>
Public Module [Global]
    Private mobjAppValue As ApplicationInfo
    Private mobjConnectionValue As BS_COMM_CO.Connection

    Public Property mobjApp() As ApplicationInfo
        Get
            If mobjAppValue Is Nothing Then mobjAppValue = New ApplicationInfo
            Return mobjAppValue
        End Get
        Set(ByVal vobjValue As ApplicationInfo)
            mobjAppValue = vobjValue
        End Set
    End Property

    Public Property mobjConnection() As BS_COMM_CO.Connection
        Get
            If mobjConnectionValue Is Nothing Then mobjConnectionValue = New BS_COMM_CO.Connection
            Return mobjConnectionValue
        End Get
        Set(ByVal vobjValue As BS_COMM_CO.Connection)
            mobjConnectionValue = vobjValue
        End Set
    End Property
End Module
