''' <summary>The choice of a property of a journal and of one of its locations.</summary>
Public Class PropertyAndLocation
    Inherits System.Windows.Forms.UserControl

    Public mobjJOURNAL_ID As Object
    Public mobjPROPERTY_ID As Object
    Public mobjPROPERTY_JOURNAL_ID As Object
    Public mobjLOCATION_ID As Object

    Public Event InfoSave(ByVal vobjSender As Object)

    Public Sub InfoRefresh(ByVal vobjSender As Object)
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub

    Public Sub InfoClear()
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub
End Class
