''' <summary>The dates an image's EXIF tags hold.</summary>
Public Class Info
    Public DTOrig As Date
    Public DateTime As Object

    Public Sub New(ByVal vobjImage As System.Drawing.Image)
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub
End Class
