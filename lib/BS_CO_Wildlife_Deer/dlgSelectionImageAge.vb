''' <summary>Picks a value from pictures; the chosen value is in mobjValue.</summary>
Public Class dlgSelectionImageAge
    Inherits BS_CTRL_Base.FormDialog

    Public mobjValue As Object
    Public mbolGender_Buck As Boolean = True
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub
End Class
