''' <summary>Reads and writes rows of the CODE_TYPEJOURNAL table.</summary>
Public Class TBL_CODE_TYPEJOURNAL
    Inherits TBL_Base(Of DS_CODE_TYPEJOURNAL)

    Public Sub New()
        MyBase.New("CODE_TYPEJOURNAL")
    End Sub

    Public Sub Populate(ByVal vobjCODE_ID As Object)
        Fill(New String() {"CODE_ID"}, New Object() {vobjCODE_ID}, "CODE_ID")
    End Sub
End Class
