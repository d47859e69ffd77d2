''' <summary>
''' The album's image search over the deer observations of a journal. An image is a row of
''' APP_ENTRY_JOURNAL_IMAGES; each search value given (not Nothing) narrows the images to those
''' whose entry (APP_ENTRY_JOURNAL, APP_ENTRY_WILDLIFE_DEER) or observation
''' (APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS, its _MI_BUCK row) holds it. Images run in the order of
''' their key (entry id, image id). Deer rows have no wildlife type, so that value narrows nothing.
''' </summary>
Public Class DO_Wildlife
    ''' <summary>The number of the journal's images that the search values find.</summary>
    Public Function GetImages_WildlifeSearch_Count(ByVal vobjJOURNAL_ID As Object, ByVal vobjAGE As Object, ByVal vobjANTLERSCORE_MAX As Object, ByVal vobjANTLERSCORE_MIN As Object, ByVal vobjDateStart As Object, ByVal vobjDateEnd As Object, ByVal vobjTypeEntry As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjSEX As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vobjWILDLIFETYPE_ID As Object, ByVal vobjWILDLIFETYPE_JOURNAL_ID As Object) As Long
        Dim lobjCommand As IDbCommand = SearchCommand("SELECT COUNT(*) FROM (SELECT I.IMAGE_ID", vobjJOURNAL_ID, vobjAGE, vobjANTLERSCORE_MAX, vobjANTLERSCORE_MIN, vobjDateStart, vobjDateEnd, vobjTypeEntry, vobjLOCATION_ID, vobjPERSON_ID, vobjPERSON_JOURNAL_ID, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjSEX, vobjTRACKINGNO_ID, vobjTRACKINGNO_JOURNAL_ID)
        lobjCommand.CommandText &= " GROUP BY I.ENTRY_ID, I.IMAGE_ID)"
        Return CLng(mobjConnection.Database.ExecuteScalar(lobjCommand))
    End Function

    ''' <summary>
    ''' Fills robjDataSet with up to vintCOUNT of the images the search values find (ENTRY_ID,
    ''' IMAGE_ID, ORIG_FILENAME, IMAGE_THUMBNAIL and IMAGE_ORIGINAL, the keys of the image's
    ''' thumbnail and original; 0 when none is kept), starting next to the anchor image
    ''' (vobjENTRY_ID, vobjIMAGE_ID): after it in key order, or before it in reverse key order when
    ''' vbolReverseOrderBy, and with the anchor itself when vbolIncludeRec.
    ''' </summary>
    Public Sub GetImages_WildlifeSearch(ByVal vbolReverseOrderBy As Boolean, ByVal vbolIncludeRec As Boolean, ByVal vintCOUNT As Integer, ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjAGE As Object, ByVal vobjANTLERSCORE_MAX As Object, ByVal vobjANTLERSCORE_MIN As Object, ByVal vobjDateStart As Object, ByVal vobjDateEnd As Object, ByVal vobjTypeEntry As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjSEX As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vobjWILDLIFETYPE_ID As Object, ByVal vobjWILDLIFETYPE_JOURNAL_ID As Object, ByRef robjDataSet As DataSet)
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        Dim lobjCommand As IDbCommand = SearchCommand("SELECT I.ENTRY_ID, I.IMAGE_ID, I.ORIG_FILENAME, IFNULL(I.IMAGE_THUMBNAIL, 0) AS IMAGE_THUMBNAIL, IFNULL(I.IMAGE_ORIGINAL, 0) AS IMAGE_ORIGINAL", _
            vobjJOURNAL_ID, vobjAGE, vobjANTLERSCORE_MAX, vobjANTLERSCORE_MIN, vobjDateStart, vobjDateEnd, vobjTypeEntry, vobjLOCATION_ID, vobjPERSON_ID, vobjPERSON_JOURNAL_ID, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjSEX, vobjTRACKINGNO_ID, vobjTRACKINGNO_JOURNAL_ID)
        Dim lstrBeyond As String
        Dim lstrDescending As String
        If vbolReverseOrderBy Then
            lstrBeyond = "<"
            lstrDescending = " DESC"
        Else
            lstrBeyond = ">"
            lstrDescending = ""
        End If
        Dim lstrOrEqual As String
        If vbolIncludeRec Then
            lstrOrEqual = "="
        Else
            lstrOrEqual = ""
        End If
        lobjCommand.CommandText &= String.Format(" AND (I.ENTRY_ID {0} @ENTRY_ID OR (I.ENTRY_ID = @ENTRY_ID AND I.IMAGE_ID {0}{1} @IMAGE_ID))", lstrBeyond, lstrOrEqual) & _
            " GROUP BY I.ENTRY_ID, I.IMAGE_ID ORDER BY I.ENTRY_ID" & lstrDescending & ", I.IMAGE_ID" & lstrDescending & " LIMIT @COUNT"
        lobjDatabase.AddParameter(lobjCommand, "@ENTRY_ID", vobjENTRY_ID)
        lobjDatabase.AddParameter(lobjCommand, "@IMAGE_ID", vobjIMAGE_ID)
        lobjDatabase.AddParameter(lobjCommand, "@COUNT", vintCOUNT)
        robjDataSet = New DataSet
        lobjDatabase.ExecuteDataset(lobjCommand, robjDataSet, "APP_ENTRY_JOURNAL_IMAGES")
    End Sub

    ''' <summary>
    ''' The select given, over the journal's images joined with their entry and observation rows,
    ''' with a condition for each search value given.
    ''' </summary>
    Private Function SearchCommand(ByVal vstrSelect As String, ByVal vobjJOURNAL_ID As Object, ByVal ParamArray vaobjValues() As Object) As IDbCommand
        ' In the order of the values after the journal. An antler score left blank is kept as ''.
        Dim lastrConditions() As String = {"O.ESTIMATED_AGE = {0}", "CAST(NULLIF(B.ANTLER_BC_UNOFFICIAL, '') AS REAL) <= {0}", _
            "CAST(NULLIF(B.ANTLER_BC_UNOFFICIAL, '') AS REAL) >= {0}", "date(E.ENTRY_DATE) >= date({0})", "date(E.ENTRY_DATE) <= date({0})", _
            "E.TYPEENTRY_ID = {0}", "D.LOCATION_ID = {0}", "O.PERSON_ID = {0}", "O.PERSON_JOURNAL_ID = {0}", "D.PROPERTY_ID = {0}", _
            "D.PROPERTY_JOURNAL_ID = {0}", "O.GENDER = {0}", "O.TRACKINGNO_ID = {0}", "O.TRACKINGNO_JOURNAL_ID = {0}"}
        Dim lobjDatabase As BS_COMM_CO.Database = mobjConnection.Database
        Dim lobjCommand As IDbCommand = lobjDatabase.CreateCommand(vstrSelect & " FROM APP_ENTRY_JOURNAL_IMAGES I" & _
            " INNER JOIN APP_ENTRY_JOURNAL E ON E.JOURNAL_ID = I.JOURNAL_ID AND E.ENTRY_ID = I.ENTRY_ID" & _
            " LEFT JOIN APP_ENTRY_WILDLIFE_DEER D ON D.JOURNAL_ID = I.JOURNAL_ID AND D.ENTRY_ID = I.ENTRY_ID" & _
            " LEFT JOIN APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS O ON O.JOURNAL_ID = I.JOURNAL_ID AND O.ENTRY_ID = I.ENTRY_ID AND O.IMAGE_ID = I.IMAGE_ID" & _
            " LEFT JOIN APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK B ON B.JOURNAL_ID = O.JOURNAL_ID AND B.ENTRY_ID = O.ENTRY_ID AND B.IMAGE_ID = O.IMAGE_ID" & _
            " WHERE I.JOURNAL_ID = @JOURNAL_ID")
        lobjDatabase.AddParameter(lobjCommand, "@JOURNAL_ID", vobjJOURNAL_ID)
        For lintIndex As Integer = 0 To lastrConditions.Length - 1
            If vaobjValues(lintIndex) IsNot Nothing AndAlso Not IsDBNull(vaobjValues(lintIndex)) Then
                lobjCommand.CommandText &= " AND " & String.Format(lastrConditions(lintIndex), "@P" & lintIndex)
                lobjDatabase.AddParameter(lobjCommand, "@P" & lintIndex, vaobjValues(lintIndex))
            End If
        Next
        Return lobjCommand
    End Function
End Class
