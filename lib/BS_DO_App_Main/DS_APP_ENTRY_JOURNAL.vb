''' <summary>The typed data set of the APP_ENTRY_JOURNAL table.</summary>
Public Class DS_APP_ENTRY_JOURNAL
    Inherits DataSet
    ''' <summary>
    ''' DS_Table reports APP_ENTRY_JOURNALRow as its row type, so each row read from this table can
    ''' be cast to it.
    ''' </summary>
    Public ReadOnly APP_ENTRY_JOURNAL As New DS_Table(Of APP_ENTRY_JOURNALRow)("APP_ENTRY_JOURNAL")

    Public Sub New()
        Tables.Add(APP_ENTRY_JOURNAL)
    End Sub

    Public Class APP_ENTRY_JOURNALRow
        Inherits DataRow

        ''' <summary>
        ''' Must stay public with exactly this parameter, because DS_Table builds rows by handing
        ''' the DataRowBuilder to it through Activator.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Returns the stored value untyped, or DBNull.Value when it is null. The DataRow indexer
        ''' throws ArgumentException if the table has no such column.
        ''' </summary>
        Public ReadOnly Property ENTRY_DATE() As Object
            Get
                Return Me("ENTRY_DATE")
            End Get
        End Property

        Public ReadOnly Property ENTRY_SEQ() As Object
            Get
                Return Me("ENTRY_SEQ")
            End Get
        End Property

        Public ReadOnly Property TYPEENTRY_ID() As Object
            Get
                Return Me("TYPEENTRY_ID")
            End Get
        End Property
    End Class
End Class
