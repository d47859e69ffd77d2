''' <summary>Reads rows of the CODE_STANDARD_ESTIMATEDAGE table.</summary>
Public Class TBL_CODE_STANDARD_ESTIMATEDAGE
    Inherits TBL_Base(Of DS_CODE_STANDARD_ESTIMATEDAGE)

    Public Sub New()
        MyBase.New("CODE_STANDARD_ESTIMATEDAGE")
    End Sub

    ''' <summary>The rows in order of age.</summary>
    Public Sub Populate(ByVal vobjCODE_ID As Object)
        Fill(New String() {"CODE_ID"}, New Object() {vobjCODE_ID}, "AGE")
    End Sub
End Class
