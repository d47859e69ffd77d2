''' <summary>Reads rows of the CODE_TYPETRACKINGNO table.</summary>
Public Class TBL_CODE_TYPETRACKINGNO
    Inherits TBL_Base(Of DS_CODE_TYPETRACKINGNO)

    Public Sub New()
        MyBase.New("CODE_TYPETRACKINGNO")
    End Sub

    ''' <summary>
    ''' Nothing or DBNull for the code drops the condition, so all rows are read, ordered by
    ''' CODE_ID.
    ''' </summary>
    Public Sub Populate(ByVal vobjCODE_ID As Object)
        Fill(New String() {"CODE_ID"}, New Object() {vobjCODE_ID}, "CODE_ID")
    End Sub
End Class
