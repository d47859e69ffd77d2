''' <summary>The typed data set of the CODE_TYPELOCATION table.</summary>
Public Class DS_CODE_TYPELOCATION
    Inherits DataSet
    ''' <summary>
    ''' Rows of this table are built as CODE_TYPELOCATIONRow and are reached through this field or
    ''' Tables.
    ''' </summary>
    Public ReadOnly CODE_TYPELOCATION As New DS_Table(Of CODE_TYPELOCATIONRow)("CODE_TYPELOCATION")

    Public Sub New()
        Tables.Add(CODE_TYPELOCATION)
    End Sub

    Public Class CODE_TYPELOCATIONRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table builds each row by calling this constructor through Activator.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
