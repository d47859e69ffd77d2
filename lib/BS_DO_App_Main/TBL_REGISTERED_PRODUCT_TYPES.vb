''' <summary>Reads and writes rows of the REGISTERED_PRODUCT_TYPES table.</summary>
Public Class TBL_REGISTERED_PRODUCT_TYPES
    Inherits TBL_Base(Of DS_REGISTERED_PRODUCT_TYPES)

    Public Sub New()
        MyBase.New("REGISTERED_PRODUCT_TYPES")
    End Sub

    Public Sub Populate(ByVal vobjPRODUCT_TYPE_ID As Object)
        Fill(New String() {"PRODUCT_TYPE_ID"}, New Object() {vobjPRODUCT_TYPE_ID})
    End Sub
End Class
