''' <summary>Reads and writes rows of the DIR_WILDLIFE_REPORTS table.</summary>
Public Class TBL_DIR_WILDLIFE_REPORTS
    Inherits TBL_Base(Of DS_DIR_WILDLIFE_REPORTS)

    Public Sub New()
        MyBase.New("DIR_WILDLIFE_REPORTS")
    End Sub

    ''' <summary>
    ''' REPORT_ID as Nothing reads all reports of the journal. Both as Nothing reads the whole
    ''' table.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjREPORT_ID As Object)
        Fill(New String() {"JOURNAL_ID", "REPORT_ID"}, New Object() {vobjJOURNAL_ID, vobjREPORT_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjDESCRIPTION As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjREPORT_ID As Object, ByVal vobjREPORT_NAME As Object, ByVal vobjTYPEREPORT_ID As Object, ByVal vbolInsert As Boolean)
        ' Updates keep JOURNAL_ID and REPORT_ID and rewrite DESCRIPTION, REPORT_NAME and
        ' TYPEREPORT_ID from the values passed.
        Save(New String() {"DESCRIPTION", "JOURNAL_ID", "REPORT_ID", "REPORT_NAME", "TYPEREPORT_ID"}, _
            New String() {"JOURNAL_ID", "REPORT_ID"}, _
            New Object() {vobjDESCRIPTION, vobjJOURNAL_ID, vobjREPORT_ID, vobjREPORT_NAME, vobjTYPEREPORT_ID}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjREPORT_ID As Object)
        ' Leaving REPORT_ID as Nothing removes every report of the journal.
        Remove(New String() {"JOURNAL_ID", "REPORT_ID"}, New Object() {vobjJOURNAL_ID, vobjREPORT_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' Report numbers run per journal: reports 1 and 3 give 4, and no reports give 1.
        Return NextKey("REPORT_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
