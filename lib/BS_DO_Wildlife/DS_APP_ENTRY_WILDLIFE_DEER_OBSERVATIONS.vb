''' <summary>The typed data set of the APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS table.</summary>
Public Class DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS
    Inherits DataSet
    ''' <summary>
    ''' Created with the set, so its reference never changes when New adds it to Tables.
    ''' </summary>
    Public ReadOnly APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS As New BS_DO_App_Main.DS_Table(Of APP_ENTRY_WILDLIFE_DEER_OBSERVATIONSRow)("APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS")

    Public Sub New()
        Tables.Add(APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS)
    End Sub

    ''' <summary>
    ''' Each property returns the raw column as Object, so a NULL column comes back as DBNull, not
    ''' Nothing.
    ''' </summary>
    Public Class APP_ENTRY_WILDLIFE_DEER_OBSERVATIONSRow
        Inherits DataRow

        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Reading a column the table lacks throws rather than returning a value.
        ''' </summary>
        Public ReadOnly Property ENTRY_ID() As Object
            Get
                Return Me("ENTRY_ID")
            End Get
        End Property

        ''' <summary>
        ''' DO_Wildlife's search matches its age value against this column.
        ''' </summary>
        Public ReadOnly Property ESTIMATED_AGE() As Object
            Get
                Return Me("ESTIMATED_AGE")
            End Get
        End Property

        ''' <summary>
        ''' True for a NULL age; check it before converting ESTIMATED_AGE.
        ''' </summary>
        Public Function IsESTIMATED_AGENull() As Boolean
            Return IsNull("ESTIMATED_AGE")
        End Function

        ''' <summary>
        ''' The column DO_Wildlife's search compares with its sex value.
        ''' </summary>
        Public ReadOnly Property GENDER() As Object
            Get
                Return Me("GENDER")
            End Get
        End Property

        Public Function IsGENDERNull() As Boolean
            Return IsNull("GENDER")
        End Function

        ''' <summary>
        ''' With JOURNAL_ID and ENTRY_ID, this links the observation to its image in DO_Wildlife's
        ''' join.
        ''' </summary>
        Public ReadOnly Property IMAGE_ID() As Object
            Get
                Return Me("IMAGE_ID")
            End Get
        End Property

        Public ReadOnly Property JOURNAL_ID() As Object
            Get
                Return Me("JOURNAL_ID")
            End Get
        End Property
    End Class
End Class
