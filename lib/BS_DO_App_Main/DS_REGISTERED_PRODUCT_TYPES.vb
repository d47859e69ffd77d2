''' <summary>The typed data set of the REGISTERED_PRODUCT_TYPES table.</summary>
Public Class DS_REGISTERED_PRODUCT_TYPES
    Inherits DataSet
    ''' <summary>
    ''' The ReadOnly table is added as the data set's only table, and its rows are built as
    ''' REGISTERED_PRODUCT_TYPESRow.
    ''' </summary>
    Public ReadOnly REGISTERED_PRODUCT_TYPES As New DS_Table(Of REGISTERED_PRODUCT_TYPESRow)("REGISTERED_PRODUCT_TYPES")

    Public Sub New()
        Tables.Add(REGISTERED_PRODUCT_TYPES)
    End Sub

    Public Class REGISTERED_PRODUCT_TYPESRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table creates rows by passing the DataRowBuilder to this constructor through
        ''' Activator.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Returns the stored value untyped, or DBNull.Value when null, so convert it only after
        ''' IsTRIAL_NODAYSNull returns False.
        ''' </summary>
        Public ReadOnly Property TRIAL_NODAYS() As Object
            Get
                Return Me("TRIAL_NODAYS")
            End Get
        End Property

        Public Function IsTRIAL_NODAYSNull() As Boolean
            Return IsNull("TRIAL_NODAYS")
        End Function
    End Class
End Class
