''' <summary>
''' A table of a typed data set whose rows are of the row class TRow.
''' </summary>
Public Class DS_Table(Of TRow As DataRow)
    Inherits DataTable

    Public Sub New()
    End Sub

    Public Sub New(ByVal vstrTableName As String)
        MyBase.New(vstrTableName)
    End Sub

    Protected Overrides Function GetRowType() As Type
        Return GetType(TRow)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal vobjBuilder As DataRowBuilder) As DataRow
        Return CType(Activator.CreateInstance(GetType(TRow), vobjBuilder), DataRow)
    End Function

    Protected Overrides Function CreateInstance() As DataTable
        Return New DS_Table(Of TRow)
    End Function
End Class
