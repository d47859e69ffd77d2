''' <summary>The typed data set of the APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL table.</summary>
Public Class DS_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
    Inherits DataSet
    Public ReadOnly APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL As New DS_Table(Of APP_ENTRY_JOURNAL_IMAGES_THUMBNAILRow)("APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL")

    Public Sub New()
        ' Registers the table in this data set, so code that walks Tables finds it.
        Tables.Add(APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL)
    End Sub

    Public Class APP_ENTRY_JOURNAL_IMAGES_THUMBNAILRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table creates rows through Activator with just the DataRowBuilder, which needs this
        ''' exact constructor.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
