''' <summary>The typed data set of the DIR_WILDLIFE_REPORTS table.</summary>
Public Class DS_DIR_WILDLIFE_REPORTS
    Inherits DataSet
    ''' <summary>
    ''' The only table of the data set, whose rows DS_Table builds as DIR_WILDLIFE_REPORTSRow.
    ''' </summary>
    Public ReadOnly DIR_WILDLIFE_REPORTS As New DS_Table(Of DIR_WILDLIFE_REPORTSRow)("DIR_WILDLIFE_REPORTS")

    Public Sub New()
        Tables.Add(DIR_WILDLIFE_REPORTS)
    End Sub

    Public Class DIR_WILDLIFE_REPORTSRow
        Inherits DataRow

        ''' <summary>
        ''' Activator in DS_Table calls this with just the DataRowBuilder.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
