''' <summary>Reads and writes rows of the APP_ENTRY_JOURNAL_IMAGES_ORIGINAL table.</summary>
Public Class TBL_APP_ENTRY_JOURNAL_IMAGES_ORIGINAL
    Inherits TBL_Base(Of DS_APP_ENTRY_JOURNAL_IMAGES_ORIGINAL)

    Public Sub New()
        MyBase.New("APP_ENTRY_JOURNAL_IMAGES_ORIGINAL")
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjIMAGE_ID As Object, ByVal vobjIMAGE_ORIGINAL As Object, ByVal vbolInsert As Boolean)
        Save(New String() {"IMAGE_ID", "IMAGE_ORIGINAL"}, _
            New String() {"IMAGE_ID"}, _
            New Object() {vobjIMAGE_ID, ImageBytes(vobjIMAGE_ORIGINAL)}, vbolInsert)
    End Sub

    Public Function GetNextPrimaryKey() As Object
        Return NextKey("IMAGE_ID", New String() {}, New Object() {})
    End Function
End Class
