''' <summary>The reports of the journal mintJOURNAL_ID (DIR_WILDLIFE_REPORTS), each of a report type.</summary>
Public Class mdcDirReports
    Inherits mdcDirectory

    ''' <summary>
    ''' This must be set before the window loads. Left at 0, the window lists only journal 0's
    ''' reports, with no shared rows merged in.
    ''' </summary>
    Public mintJOURNAL_ID As Integer
    Private mobjTable As New TBL_DIR_WILDLIFE_REPORTS

    Public Sub New()
        MyBase.New("Reports", "REPORT_ID")
        Dim lobjTypes As New TBL_CODE_WILDLIFE_TYPEREPORT
        lobjTypes.Populate(Nothing)
        AddColumn("Report", "REPORT_NAME", 35)
        AddColumn("Type", "TYPEREPORT_ID_TEXT", 25)
        AddColumn("Description", "DESCRIPTION", 40)
        AddField("Name", "REPORT_NAME", True)
        ' The report type is required, so a report cannot be saved without one.
        AddList("Type", "TYPEREPORT_ID", lobjTypes.DataSet.CODE_WILDLIFE_TYPEREPORT, 0, 1, True)
        AddField("Description", "DESCRIPTION")
    End Sub

    Protected Overrides Function Journal_ID() As Integer
        ' This replaces the base's Values(0), so this window's journal comes from mintJOURNAL_ID,
        ' and new reports are saved to it.
        Return mintJOURNAL_ID
    End Function

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        mobjTable.Populate(vintJournal_ID, Nothing)
        Return mobjTable.DataSet.DIR_WILDLIFE_REPORTS
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' Every column passed has a field, so nothing is carried over from the row being changed.
        mobjTable.InsertUpdate(Value("DESCRIPTION"), vobjJournal_ID, vobjID, Value("REPORT_NAME"), Value("TYPEREPORT_ID"), vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
