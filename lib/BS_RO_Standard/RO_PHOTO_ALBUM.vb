''' <summary>The printable photo album of a journal's images that match a search.</summary>
Public Class RO_PHOTO_ALBUM
    Public Report As System.Drawing.Printing.PrintDocument

    Public Sub CreateReport(ByVal vintJournal_ID As Integer, ByVal vobjAGE As Object, ByVal vobjANTLERSCORE_MAX As Object, ByVal vobjANTLERSCORE_MIN As Object, ByVal vobjDateStart As Object, ByVal vobjDateEnd As Object, ByVal vobjTypeEntry As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjSEX As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vobjWILDLIFETYPE_ID As Object, ByVal vobjWILDLIFETYPE_JOURNAL_ID As Object)
        Throw New NotImplementedException("The album program (mdpMainDD): start, pages, search, load, print, open an entry")
    End Sub
End Class
