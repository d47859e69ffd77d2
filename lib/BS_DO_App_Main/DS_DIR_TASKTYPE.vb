''' <summary>The typed data set of the DIR_TASKTYPE table.</summary>
Public Class DS_DIR_TASKTYPE
    Inherits DataSet
    ''' <summary>
    ''' Created at construction and registered in Tables, with rows of type DIR_TASKTYPERow.
    ''' </summary>
    Public ReadOnly DIR_TASKTYPE As New DS_Table(Of DIR_TASKTYPERow)("DIR_TASKTYPE")

    Public Sub New()
        Tables.Add(DIR_TASKTYPE)
    End Sub

    Public Class DIR_TASKTYPERow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table creates rows by calling this through Activator.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
