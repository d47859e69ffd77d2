''' <summary>The typed data set of the DIR_PERSON table.</summary>
Public Class DS_DIR_PERSON
    Inherits DataSet
    ''' <summary>
    ''' The ReadOnly table is added to Tables in the constructor, and its rows are DIR_PERSONRow.
    ''' </summary>
    Public ReadOnly DIR_PERSON As New DS_Table(Of DIR_PERSONRow)("DIR_PERSON")

    Public Sub New()
        Tables.Add(DIR_PERSON)
    End Sub

    Public Class DIR_PERSONRow
        Inherits DataRow

        ''' <summary>
        ''' Activator in DS_Table needs exactly this constructor.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
