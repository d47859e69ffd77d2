''' <summary>The typed data set of the DIR_PROPERTY table.</summary>
Public Class DS_DIR_PROPERTY
    Inherits DataSet
    ''' <summary>
    ''' The only table of this data set, building DIR_PROPERTYRow rows.
    ''' </summary>
    Public ReadOnly DIR_PROPERTY As New DS_Table(Of DIR_PROPERTYRow)("DIR_PROPERTY")

    Public Sub New()
        Tables.Add(DIR_PROPERTY)
    End Sub

    Public Class DIR_PROPERTYRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table calls this through Activator, passing only the DataRowBuilder.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
