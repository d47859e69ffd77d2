''' <summary>The typed data set of the APP_ENTRY_WILDLIFE_DEER table.</summary>
Public Class DS_APP_ENTRY_WILDLIFE_DEER
    Inherits DataSet
    ''' <summary>
    ''' The one table of the set is created with the set and added in New, so it exists before any
    ''' rows are read into it.
    ''' </summary>
    Public ReadOnly APP_ENTRY_WILDLIFE_DEER As New BS_DO_App_Main.DS_Table(Of APP_ENTRY_WILDLIFE_DEERRow)("APP_ENTRY_WILDLIFE_DEER")

    Public Sub New()
        Tables.Add(APP_ENTRY_WILDLIFE_DEER)
    End Sub

    ''' <summary>
    ''' Adds no column properties, so its columns are read by name.
    ''' </summary>
    Public Class APP_ENTRY_WILDLIFE_DEERRow
        Inherits DataRow

        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub
    End Class
End Class
