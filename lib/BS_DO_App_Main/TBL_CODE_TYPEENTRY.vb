''' <summary>Reads and writes rows of the CODE_TYPEENTRY table.</summary>
Public Class TBL_CODE_TYPEENTRY
    Inherits TBL_Base(Of DS_CODE_TYPEENTRY)

    Public Sub New()
        MyBase.New("CODE_TYPEENTRY")
    End Sub

    Public Sub Populate(ByVal vobjCODE_ID As Object, ByVal vobjTYPEJOURNAL_ID As Object)
        Fill(New String() {"CODE_ID", "TYPEJOURNAL_ID"}, New Object() {vobjCODE_ID, vobjTYPEJOURNAL_ID})
    End Sub
End Class
