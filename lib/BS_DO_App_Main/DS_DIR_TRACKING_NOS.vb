''' <summary>The typed data set of the DIR_TRACKING_NOS table.</summary>
Public Class DS_DIR_TRACKING_NOS
    Inherits DataSet
    ''' <summary>
    ''' The single table, whose rows DS_Table builds as DIR_TRACKING_NOSRow.
    ''' </summary>
    Public ReadOnly DIR_TRACKING_NOS As New DS_Table(Of DIR_TRACKING_NOSRow)("DIR_TRACKING_NOS")

    Public Sub New()
        Tables.Add(DIR_TRACKING_NOS)
    End Sub

    Public Class DIR_TRACKING_NOSRow
        Inherits DataRow

        ''' <summary>
        ''' Must stay public with one DataRowBuilder parameter for DS_Table's Activator call.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
