''' <summary>The typed data set of the CODE_TYPETRACKINGNO table.</summary>
Public Class DS_CODE_TYPETRACKINGNO
    Inherits DataSet
    ''' <summary>
    ''' The ReadOnly table is created at construction and added to Tables, with rows built as
    ''' CODE_TYPETRACKINGNORow.
    ''' </summary>
    Public ReadOnly CODE_TYPETRACKINGNO As New DS_Table(Of CODE_TYPETRACKINGNORow)("CODE_TYPETRACKINGNO")

    Public Sub New()
        Tables.Add(CODE_TYPETRACKINGNO)
    End Sub

    Public Class CODE_TYPETRACKINGNORow
        Inherits DataRow

        ''' <summary>
        ''' Activator in DS_Table needs this public constructor taking only the builder.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
