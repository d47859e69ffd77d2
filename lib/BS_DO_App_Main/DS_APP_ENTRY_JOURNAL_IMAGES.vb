''' <summary>The typed data set of the APP_ENTRY_JOURNAL_IMAGES table.</summary>
Public Class DS_APP_ENTRY_JOURNAL_IMAGES
    Inherits DataSet
    Public ReadOnly APP_ENTRY_JOURNAL_IMAGES As New DS_Table(Of APP_ENTRY_JOURNAL_IMAGESRow)("APP_ENTRY_JOURNAL_IMAGES")

    Public Sub New()
        ' Adding the table makes it reachable through the Tables collection as well as through the
        ' field.
        Tables.Add(APP_ENTRY_JOURNAL_IMAGES)
    End Sub

    Public Class APP_ENTRY_JOURNAL_IMAGESRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table calls this through Activator with the builder, so its signature must not
        ''' change.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
