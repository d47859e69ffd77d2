''' <summary>Reads and writes rows of the APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL table.</summary>
Public Class TBL_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
    Inherits TBL_Base(Of DS_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL)

    Public Sub New()
        MyBase.New("APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL")
    End Sub

    Public Sub Populate(ByVal vobjIMAGE_ID As Object)
        Fill(New String() {"IMAGE_ID"}, New Object() {vobjIMAGE_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjIMAGE_ID As Object, ByVal vobjIMAGE_THUMBNAIL As Object, ByVal vbolInsert As Boolean)
        Save(New String() {"IMAGE_ID", "IMAGE_THUMBNAIL"}, _
            New String() {"IMAGE_ID"}, _
            New Object() {vobjIMAGE_ID, ImageBytes(vobjIMAGE_THUMBNAIL)}, vbolInsert)
    End Sub

    Public Function GetNextPrimaryKey() As Object
        Return NextKey("IMAGE_ID", New String() {}, New Object() {})
    End Function
End Class
