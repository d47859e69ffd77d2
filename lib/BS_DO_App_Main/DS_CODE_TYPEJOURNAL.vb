''' <summary>The typed data set of the CODE_TYPEJOURNAL table.</summary>
Public Class DS_CODE_TYPEJOURNAL
    Inherits DataSet
    ''' <summary>
    ''' The field is ReadOnly, so the table added to Tables in the constructor is always the same
    ''' instance. Its rows are built as CODE_TYPEJOURNALRow.
    ''' </summary>
    Public ReadOnly CODE_TYPEJOURNAL As New DS_Table(Of CODE_TYPEJOURNALRow)("CODE_TYPEJOURNAL")

    Public Sub New()
        Tables.Add(CODE_TYPEJOURNAL)
    End Sub

    Public Class CODE_TYPEJOURNALRow
        Inherits DataRow

        ''' <summary>
        ''' Kept public with this one parameter because DS_Table creates rows through Activator with
        ''' only the DataRowBuilder.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Each getter hands back the stored value untyped, with DBNull.Value for null. There are
        ''' no Is...Null helpers, so callers compare with DBNull.Value directly.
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

        Public ReadOnly Property CODE_ID() As Object
            Get
                Return Me("CODE_ID")
            End Get
        End Property

        Public ReadOnly Property CODE_NAMESPACE() As Object
            Get
                Return Me("CODE_NAMESPACE")
            End Get
        End Property
    End Class
End Class
