''' <summary>Loads the property maps of a zip file.</summary>
Public Class Map
    ''' <summary>
    ''' Each image of the zip file named &lt;JOURNAL_ID&gt;-&lt;PROPERTY_ID&gt;.&lt;ext&gt; becomes the image of
    ''' that property in place of the one it had: a DIR_PROPERTY_IMAGES row whose IMAGE_ORIGINAL and
    ''' IMAGE_THUMBNAIL name one IMAGE_ID, under which DIR_PROPERTY_IMAGES_ORIGINAL keeps the file as
    ''' it is and DIR_PROPERTY_IMAGES_THUMBNAIL a JPEG of at most 100 by 100. Other entries are
    ''' skipped. When one image fails, none is kept.
    ''' </summary>
    Public Sub ProcessCompressedMapFile(ByVal vstrFileName As String)
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        lobjDatabase.TransactionBegin("MAP")
        Try
            Using lobjZip As ZipArchive = ZipFile.OpenRead(vstrFileName)
                For Each lobjEntry As ZipArchiveEntry In lobjZip.Entries
                    Dim lobjName As Match = Regex.Match(lobjEntry.Name, "^(\d+)-(\d+)\.\w+$")
                    If lobjName.Success Then
                        Using lobjFile As Stream = lobjEntry.Open(), lobjOriginal As New MemoryStream
                            lobjFile.CopyTo(lobjOriginal)
                            StoreImage(CInt(lobjName.Groups(1).Value), CInt(lobjName.Groups(2).Value), lobjEntry.Name, lobjOriginal)
                        End Using
                    End If
                Next
            End Using
            lobjDatabase.TransactionCommit("MAP")
        Catch
            lobjDatabase.TransactionRollback("MAP")
            Throw
        End Try
    End Sub

    Private Sub StoreImage(ByVal vintJournal_ID As Integer, ByVal vintProperty_ID As Integer, ByVal vstrFileName As String, ByVal vobjOriginal As MemoryStream)
        Dim lobjThumbnail As New MemoryStream
        Using lobjImage As Image = Image.FromStream(vobjOriginal)
            Dim ldblScale As Double = Math.Min(1, 100 / Math.Max(lobjImage.Width, lobjImage.Height))
            Using lobjSmall As Image = lobjImage.GetThumbnailImage(Math.Max(1, CInt(lobjImage.Width * ldblScale)), Math.Max(1, CInt(lobjImage.Height * ldblScale)), Nothing, IntPtr.Zero)
                lobjSmall.Save(lobjThumbnail, Imaging.ImageFormat.Jpeg)
            End Using
        End Using

        Const lstrOld As String = " IN (SELECT IMAGE_ORIGINAL FROM DIR_PROPERTY_IMAGES WHERE JOURNAL_ID = @P0 AND PROPERTY_ID = @P1)"
        Execute("DELETE FROM DIR_PROPERTY_IMAGES_ORIGINAL WHERE IMAGE_ID" & lstrOld, vintJournal_ID, vintProperty_ID)
        Execute("DELETE FROM DIR_PROPERTY_IMAGES_THUMBNAIL WHERE IMAGE_ID" & lstrOld, vintJournal_ID, vintProperty_ID)
        Execute("DELETE FROM DIR_PROPERTY_IMAGES WHERE JOURNAL_ID = @P0 AND PROPERTY_ID = @P1", vintJournal_ID, vintProperty_ID)
        Dim lobjImage_ID As Object = Execute("SELECT IFNULL(MAX(IMAGE_ID), 0) + 1 FROM DIR_PROPERTY_IMAGES_ORIGINAL")
        Execute("INSERT INTO DIR_PROPERTY_IMAGES_ORIGINAL (IMAGE_ID, IMAGE_ORIGINAL) VALUES (@P0, @P1)", lobjImage_ID, vobjOriginal.ToArray)
        Execute("INSERT INTO DIR_PROPERTY_IMAGES_THUMBNAIL (IMAGE_ID, IMAGE_THUMBNAIL) VALUES (@P0, @P1)", lobjImage_ID, lobjThumbnail.ToArray)
        Execute("INSERT INTO DIR_PROPERTY_IMAGES (IMAGE_ID, JOURNAL_ID, PROPERTY_ID, IMAGE_ORIGINAL, IMAGE_THUMBNAIL, ORIG_FILENAME) " & _
            "SELECT IFNULL(MAX(IMAGE_ID), 0) + 1, @P0, @P1, @P2, @P2, @P3 FROM DIR_PROPERTY_IMAGES WHERE JOURNAL_ID = @P0", vintJournal_ID, vintProperty_ID, lobjImage_ID, vstrFileName)
    End Sub

    ''' <summary>Runs the SQL with the values as parameters @P0, @P1, ... and returns its first value.</summary>
    Private Function Execute(ByVal vstrSQL As String, ByVal ParamArray vaobjValues() As Object) As Object
        Dim lobjCommand As IDbCommand = mobjConnection.Database.CreateCommand(vstrSQL)
        For lintIndex As Integer = 0 To vaobjValues.Length - 1
            mobjConnection.Database.AddParameter(lobjCommand, "@P" & lintIndex, vaobjValues(lintIndex))
        Next
        Return mobjConnection.Database.ExecuteScalar(lobjCommand)
    End Function
End Class
