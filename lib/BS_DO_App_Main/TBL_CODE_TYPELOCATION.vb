''' <summary>Reads rows of the CODE_TYPELOCATION table.</summary>
Public Class TBL_CODE_TYPELOCATION
    Inherits TBL_Base(Of DS_CODE_TYPELOCATION)

    Public Sub New()
        MyBase.New("CODE_TYPELOCATION")
    End Sub

    ''' <summary>
    ''' With a CODE_ID given, every row read shares it. The CODE_ID order therefore only sorts the
    ''' rows when Nothing reads the whole table.
    ''' </summary>
    Public Sub Populate(ByVal vobjCODE_ID As Object)
        Fill(New String() {"CODE_ID"}, New Object() {vobjCODE_ID}, "CODE_ID")
    End Sub
End Class
