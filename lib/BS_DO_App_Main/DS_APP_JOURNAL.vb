''' <summary>The typed data set of the APP_JOURNAL table.</summary>
Public Class DS_APP_JOURNAL
    Inherits DataSet
    ''' <summary>
    ''' The ReadOnly field always points to the one table added in the constructor. Its rows are
    ''' APP_JOURNALRow.
    ''' </summary>
    Public ReadOnly APP_JOURNAL As New DS_Table(Of APP_JOURNALRow)("APP_JOURNAL")

    Public Sub New()
        Tables.Add(APP_JOURNAL)
    End Sub

    Public Class APP_JOURNALRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table's NewRowFromBuilder reaches this constructor through Activator, so it must stay
        ''' public and take only the builder.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Returns DBNull.Value for a null value. COMMENT, DATE_CREATED and DATE_LC have no
        ''' Is...Null helper, so callers compare with DBNull.Value themselves.
        ''' </summary>
        Public ReadOnly Property COMMENT() As Object
            Get
                Return Me("COMMENT")
            End Get
        End Property

        Public ReadOnly Property DATE_CREATED() As Object
            Get
                Return Me("DATE_CREATED")
            End Get
        End Property

        Public ReadOnly Property DATE_LC() As Object
            Get
                Return Me("DATE_LC")
            End Get
        End Property

        Public ReadOnly Property NAME_OF_JOURNAL() As Object
            Get
                Return Me("NAME_OF_JOURNAL")
            End Get
        End Property

        ''' <summary>
        ''' True when NAME_OF_JOURNAL holds DBNull. Check this before converting the Object from
        ''' NAME_OF_JOURNAL to a typed value.
        ''' </summary>
        Public Function IsNAME_OF_JOURNALNull() As Boolean
            Return IsNull("NAME_OF_JOURNAL")
        End Function

        Public ReadOnly Property PASSWORD() As Object
            Get
                Return Me("PASSWORD")
            End Get
        End Property

        ''' <summary>
        ''' Same check for PASSWORD, whose getter hands back DBNull.Value untouched.
        ''' </summary>
        Public Function IsPASSWORDNull() As Boolean
            Return IsNull("PASSWORD")
        End Function

        ''' <summary>
        ''' The DataRow indexer throws ArgumentException if TYPEJOURNAL_ID is not a column of the
        ''' filled table.
        ''' </summary>
        Public ReadOnly Property TYPEJOURNAL_ID() As Object
            Get
                Return Me("TYPEJOURNAL_ID")
            End Get
        End Property
    End Class
End Class
