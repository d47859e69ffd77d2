''' <summary>The typed data set of the APP_ENTRY_JOURNAL_IMAGES_ORIGINAL table.</summary>
Public Class DS_APP_ENTRY_JOURNAL_IMAGES_ORIGINAL
    Inherits DataSet
    ''' <summary>
    ''' This is the only table of the data set, and its rows are built as
    ''' APP_ENTRY_JOURNAL_IMAGES_ORIGINALRow.
    ''' </summary>
    Public ReadOnly APP_ENTRY_JOURNAL_IMAGES_ORIGINAL As New DS_Table(Of APP_ENTRY_JOURNAL_IMAGES_ORIGINALRow)("APP_ENTRY_JOURNAL_IMAGES_ORIGINAL")

    Public Sub New()
        Tables.Add(APP_ENTRY_JOURNAL_IMAGES_ORIGINAL)
    End Sub

    Public Class APP_ENTRY_JOURNAL_IMAGES_ORIGINALRow
        Inherits DataRow

        ''' <summary>
        ''' Kept public and single-parameter because DS_Table creates each row by passing the
        ''' DataRowBuilder through Activator.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
