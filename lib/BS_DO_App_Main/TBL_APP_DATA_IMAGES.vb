''' <summary>Reads and writes rows of the APP_DATA_IMAGES table.</summary>
Public Class TBL_APP_DATA_IMAGES
    Inherits TBL_Base(Of DS_APP_DATA_IMAGES)

    Public Sub New()
        MyBase.New("APP_DATA_IMAGES")
    End Sub

    Public Sub Populate(ByVal vobjAPP_KEY As Object)
        Fill(New String() {"APP_KEY"}, New Object() {vobjAPP_KEY})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjAPP_IMAGE As Object, ByVal vobjAPP_KEY As Object, ByVal vbolInsert As Boolean)
        Save(New String() {"APP_IMAGE", "APP_KEY"}, _
            New String() {"APP_KEY"}, _
            New Object() {ImageBytes(vobjAPP_IMAGE), vobjAPP_KEY}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjAPP_KEY As Object)
        Remove(New String() {"APP_KEY"}, New Object() {vobjAPP_KEY})
    End Sub
End Class
