''' <summary>Reads and writes rows of the APP_ENTRY_JOURNAL_IMAGES table.</summary>
Public Class TBL_APP_ENTRY_JOURNAL_IMAGES
    Inherits TBL_Base(Of DS_APP_ENTRY_JOURNAL_IMAGES)

    Public Sub New()
        MyBase.New("APP_ENTRY_JOURNAL_IMAGES")
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjCOMMENT As Object, ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjIMAGE_ORIGINAL As Object, ByVal vobjIMAGE_SEQ As Object, ByVal vobjIMAGE_THUMBNAIL As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjORIG_DATE_CR As Object, ByVal vobjORIG_DATE_MO As Object, ByVal vobjORIG_DIRECTORY As Object, ByVal vobjORIG_FILENAME As Object, ByVal vobjORIG_SIZE As Object, ByVal vobjTIME_OF_DAY As Object, ByVal vbolInsert As Boolean)
        Save(New String() {"COMMENT", "ENTRY_ID", "IMAGE_ID", "IMAGE_ORIGINAL", "IMAGE_SEQ", "IMAGE_THUMBNAIL", "JOURNAL_ID", "ORIG_DATE_CR", "ORIG_DATE_MO", "ORIG_DIRECTORY", "ORIG_FILENAME", "ORIG_SIZE", "TIME_OF_DAY"}, _
            New String() {"JOURNAL_ID", "ENTRY_ID", "IMAGE_ID"}, _
            New Object() {vobjCOMMENT, vobjENTRY_ID, vobjIMAGE_ID, vobjIMAGE_ORIGINAL, vobjIMAGE_SEQ, vobjIMAGE_THUMBNAIL, vobjJOURNAL_ID, vobjORIG_DATE_CR, vobjORIG_DATE_MO, vobjORIG_DIRECTORY, vobjORIG_FILENAME, vobjORIG_SIZE, vobjTIME_OF_DAY}, vbolInsert)
    End Sub

    ''' <summary>The rows of an entry's images (or one image), in the order of their key.</summary>
    Public Sub Populate(ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object)
        Fill(New String() {"ENTRY_ID", "IMAGE_ID", "JOURNAL_ID"}, New Object() {vobjENTRY_ID, vobjIMAGE_ID, vobjJOURNAL_ID}, "IMAGE_ID")
    End Sub

    ''' <summary>
    ''' The picture an image row keeps: its original (the key in IMAGE_ORIGINAL), or its thumbnail (the
    ''' key in IMAGE_THUMBNAIL) when no original is kept; Nothing when neither is.
    ''' </summary>
    Public Shared Function Picture(ByVal vobjIMAGE_ORIGINAL As Object, ByVal vobjIMAGE_THUMBNAIL As Object) As Image
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        Dim lobjCommand As IDbCommand = lobjDatabase.CreateCommand("SELECT IFNULL((SELECT IMAGE_ORIGINAL FROM APP_ENTRY_JOURNAL_IMAGES_ORIGINAL WHERE IMAGE_ID = @ORIGINAL), " & _
            "(SELECT IMAGE_THUMBNAIL FROM APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL WHERE IMAGE_ID = @THUMBNAIL))")
        lobjDatabase.AddParameter(lobjCommand, "@ORIGINAL", vobjIMAGE_ORIGINAL)
        lobjDatabase.AddParameter(lobjCommand, "@THUMBNAIL", vobjIMAGE_THUMBNAIL)
        Dim lobjBytes As Object = lobjDatabase.ExecuteScalar(lobjCommand)
        If Not TypeOf lobjBytes Is Byte() Then Return Nothing
        Return Image.FromStream(New IO.MemoryStream(CType(lobjBytes, Byte())))
    End Function

    Public Function GetNextPrimaryKey(ByVal vobjENTRY_ID As Object, ByVal vobjJOURNAL_ID As Object) As Object
        Return NextKey("IMAGE_ID", New String() {"ENTRY_ID", "JOURNAL_ID"}, New Object() {vobjENTRY_ID, vobjJOURNAL_ID})
    End Function
End Class
