''' <summary>
''' The dates an image's EXIF tags hold: DTOrig, when the picture was taken (DateTimeOriginal), and
''' DateTime, when the file was last changed by the camera or a program. Reading a date the image
''' does not hold throws.
''' </summary>
Public Class Info
    Private Const mintTAG_DATETIME As Integer = &H132
    Private Const mintTAG_DATETIMEORIGINAL As Integer = &H9003
    Private ReadOnly mobjImage As Image

    Public Sub New(ByVal vobjImage As Image)
        mobjImage = vobjImage
    End Sub

    Public ReadOnly Property DTOrig() As Date
        Get
            Return TagDate(mintTAG_DATETIMEORIGINAL)
        End Get
    End Property

    Public ReadOnly Property DateTime() As Date
        Get
            Return TagDate(mintTAG_DATETIME)
        End Get
    End Property

    ''' <summary>The date of an EXIF text tag written as "yyyy:MM:dd HH:mm:ss".</summary>
    Private Function TagDate(ByVal vintTag As Integer) As Date
        If Array.IndexOf(mobjImage.PropertyIdList, vintTag) < 0 Then Throw New Exception("The image holds no EXIF tag " & Hex(vintTag) & ".")
        Dim lstrValue As String = Text.Encoding.ASCII.GetString(mobjImage.GetPropertyItem(vintTag).Value).TrimEnd(ChrW(0)).Trim
        Return Date.ParseExact(lstrValue, "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
