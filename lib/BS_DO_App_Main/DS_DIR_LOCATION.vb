''' <summary>The typed data set of the DIR_LOCATION table.</summary>
Public Class DS_DIR_LOCATION
    Inherits DataSet
    ''' <summary>
    ''' Rows of this table are DIR_LOCATIONRow, created by DS_Table from the row type it reports.
    ''' </summary>
    Public ReadOnly DIR_LOCATION As New DS_Table(Of DIR_LOCATIONRow)("DIR_LOCATION")

    Public Sub New()
        Tables.Add(DIR_LOCATION)
    End Sub

    Public Class DIR_LOCATIONRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table calls this through Activator with the builder.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
