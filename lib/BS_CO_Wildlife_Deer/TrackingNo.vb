''' <summary>The choice of a tracking number of a journal, of the type mobjTYPETRACKING_NO.</summary>
Public Class TrackingNo
    Inherits System.Windows.Forms.UserControl

    Public mobjTYPETRACKING_NO As Object
    Public mobjJOURNAL_ID As Object
    Public mobjTrackingNo_ID As Object
    Public mobjTrackingNo_JOURNAL_ID As Object

    Public Event InfoSave(ByVal vobjSender As Object)

    Public Sub InfoRefresh(ByVal vobjSender As Object)
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub

    Public Sub InfoClear()
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub

    Public Function HasValueChanged() As Boolean
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Function
End Class
