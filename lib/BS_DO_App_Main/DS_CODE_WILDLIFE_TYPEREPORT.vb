''' <summary>The typed data set of the CODE_WILDLIFE_TYPEREPORT table.</summary>
Public Class DS_CODE_WILDLIFE_TYPEREPORT
    Inherits DataSet
    ''' <summary>
    ''' The single table of this data set, whose rows come out as CODE_WILDLIFE_TYPEREPORTRow.
    ''' </summary>
    Public ReadOnly CODE_WILDLIFE_TYPEREPORT As New DS_Table(Of CODE_WILDLIFE_TYPEREPORTRow)("CODE_WILDLIFE_TYPEREPORT")

    Public Sub New()
        Tables.Add(CODE_WILDLIFE_TYPEREPORT)
    End Sub

    Public Class CODE_WILDLIFE_TYPEREPORTRow
        Inherits DataRow

        ''' <summary>
        ''' Must keep this signature, because DS_Table creates rows by passing the DataRowBuilder
        ''' through Activator.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
