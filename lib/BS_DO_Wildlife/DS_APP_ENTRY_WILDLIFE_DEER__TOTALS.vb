''' <summary>The typed data set of the APP_ENTRY_WILDLIFE_DEER__TOTALS table.</summary>
Public Class DS_APP_ENTRY_WILDLIFE_DEER__TOTALS
    Inherits DataSet
    ''' <summary>
    ''' The only table in the set; New adds it so rows can be read into it.
    ''' </summary>
    Public ReadOnly APP_ENTRY_WILDLIFE_DEER__TOTALS As New BS_DO_App_Main.DS_Table(Of APP_ENTRY_WILDLIFE_DEER__TOTALSRow)("APP_ENTRY_WILDLIFE_DEER__TOTALS")

    Public Sub New()
        Tables.Add(APP_ENTRY_WILDLIFE_DEER__TOTALS)
    End Sub

    ''' <summary>
    ''' Declares no column properties, so values are read by column name.
    ''' </summary>
    Public Class APP_ENTRY_WILDLIFE_DEER__TOTALSRow
        Inherits DataRow

        ''' <summary>
        ''' Rows get their columns from the builder the table supplies.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
