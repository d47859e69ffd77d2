''' <summary>The typed data set of the DIR_WILDLIFE table.</summary>
Public Class DS_DIR_WILDLIFE
    Inherits DataSet
    ''' <summary>
    ''' Rows of this table are DIR_WILDLIFERow, and the table is added to Tables in the constructor.
    ''' </summary>
    Public ReadOnly DIR_WILDLIFE As New DS_Table(Of DIR_WILDLIFERow)("DIR_WILDLIFE")

    Public Sub New()
        Tables.Add(DIR_WILDLIFE)
    End Sub

    Public Class DIR_WILDLIFERow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table builds rows through Activator using this constructor.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
