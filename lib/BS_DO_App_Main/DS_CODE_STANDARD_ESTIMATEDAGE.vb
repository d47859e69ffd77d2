''' <summary>The typed data set of the CODE_STANDARD_ESTIMATEDAGE table.</summary>
Public Class DS_CODE_STANDARD_ESTIMATEDAGE
    Inherits DataSet
    ''' <summary>
    ''' Rows of this table are created as CODE_STANDARD_ESTIMATEDAGERow, the type DS_Table names in
    ''' GetRowType.
    ''' </summary>
    Public ReadOnly CODE_STANDARD_ESTIMATEDAGE As New DS_Table(Of CODE_STANDARD_ESTIMATEDAGERow)("CODE_STANDARD_ESTIMATEDAGE")

    Public Sub New()
        Tables.Add(CODE_STANDARD_ESTIMATEDAGE)
    End Sub

    Public Class CODE_STANDARD_ESTIMATEDAGERow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table builds rows by passing the DataRowBuilder to this constructor through
        ''' Activator, so its signature is fixed.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' AGE, CODE_DESC and CODE_DESC_LONG return stored values untyped, or DBNull.Value when
        ''' null. None has an Is...Null helper here.
        ''' </summary>
        Public ReadOnly Property AGE() As Object
            Get
                Return Me("AGE")
            End Get
        End Property

        Public ReadOnly Property CODE_DESC() As Object
            Get
                Return Me("CODE_DESC")
            End Get
        End Property

        Public ReadOnly Property CODE_DESC_LONG() As Object
            Get
                Return Me("CODE_DESC_LONG")
            End Get
        End Property
    End Class
End Class
