''' <summary>The typed data set of the CODE_TYPEENTRY table.</summary>
Public Class DS_CODE_TYPEENTRY
    Inherits DataSet
    ''' <summary>
    ''' This one table is added to the data set in the constructor. DS_Table makes its rows
    ''' CODE_TYPEENTRYRow.
    ''' </summary>
    Public ReadOnly CODE_TYPEENTRY As New DS_Table(Of CODE_TYPEENTRYRow)("CODE_TYPEENTRY")

    Public Sub New()
        Tables.Add(CODE_TYPEENTRY)
    End Sub

    Public Class CODE_TYPEENTRYRow
        Inherits DataRow

        ''' <summary>
        ''' Activator in DS_Table calls this with the DataRowBuilder, so it must stay public with
        ''' this single parameter.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' These getters return DBNull.Value for null values and throw ArgumentException when the
        ''' named column is missing from the table.
        ''' </summary>
        Public ReadOnly Property CODE_DESC() As Object
            Get
                Return Me("CODE_DESC")
            End Get
        End Property

        Public ReadOnly Property CODE_FILENAME() As Object
            Get
                Return Me("CODE_FILENAME")
            End Get
        End Property

        Public ReadOnly Property CODE_NAMESPACE() As Object
            Get
                Return Me("CODE_NAMESPACE")
            End Get
        End Property
    End Class
End Class
