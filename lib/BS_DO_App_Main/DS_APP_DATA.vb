''' <summary>The typed data set of the APP_DATA table.</summary>
Public Class DS_APP_DATA
    Inherits DataSet
    ''' <summary>
    ''' The table is created when the field is declared, before the constructor body runs. The
    ''' Tables.Add call in the constructor therefore always has a table to add.
    ''' </summary>
    Public ReadOnly APP_DATA As New DS_Table(Of APP_DATARow)("APP_DATA")

    Public Sub New()
        Tables.Add(APP_DATA)
    End Sub

    Public Class APP_DATARow
        Inherits DataRow

        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        Public ReadOnly Property APP_VALUE() As String
            Get
                ' CStr of a DBNull value throws InvalidCastException, so callers must check
                ' IsAPP_VALUENull first when the column may be null.
                Return CStr(Me("APP_VALUE"))
            End Get
        End Property

        Public Function IsAPP_VALUENull() As Boolean
            Return IsNull("APP_VALUE")
        End Function
    End Class
End Class
