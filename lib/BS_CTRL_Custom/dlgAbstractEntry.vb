''' <summary>The base of the journal entry windows: ctlImageViewer shows the entry's images.</summary>
Public Class dlgAbstractEntry
    Inherits BS_CTRL_Base.FormDialog

    Public ctlImageViewer As New ImageViewer
End Class

''' <summary>Shows one image at a time of the images whose ids mobjImage_IDs holds.</summary>
Public Class ImageViewer
    Inherits BS_CTRL_Base.PictureBox

    Public mobjImage_IDs As New ArrayList

    Public Sub DisplayImage(ByVal vintIndex As Integer)
        Throw New NotImplementedException("The album program (mdpMainDD): start, pages, search, load, print, open an entry")
    End Sub
End Class
