''' <summary>The typed data set of the APP_DATA_IMAGES table.</summary>
Public Class DS_APP_DATA_IMAGES
    Inherits DataSet
    ''' <summary>
    ''' This is a ReadOnly field created on construction, so each data set holds exactly this one
    ''' table. DS_Table builds its rows as APP_DATA_IMAGESRow.
    ''' </summary>
    Public ReadOnly APP_DATA_IMAGES As New DS_Table(Of APP_DATA_IMAGESRow)("APP_DATA_IMAGES")

    Public Sub New()
        Tables.Add(APP_DATA_IMAGES)
    End Sub

    Public Class APP_DATA_IMAGESRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table creates every row through Activator, passing only a DataRowBuilder, so this
        ''' public one-parameter constructor must stay.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        Public ReadOnly Property APP_IMAGE() As Object
            Get
                ' Returns the value as stored, which is DBNull.Value when the column is null.
                Return Me("APP_IMAGE")
            End Get
        End Property

        Public Function IsAPP_IMAGENull() As Boolean
            Return IsNull("APP_IMAGE")
        End Function
    End Class
End Class
