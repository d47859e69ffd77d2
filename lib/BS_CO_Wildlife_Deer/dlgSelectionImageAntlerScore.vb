''' <summary>Picks a value from pictures; the chosen value is in mobjValue.</summary>
Public Class dlgSelectionImageAntlerScore
    Inherits BS_CTRL_Base.FormDialog

    Public mobjValue As Object

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Throw New NotImplementedException("Load Images from Camera > Deer Observations (the image bulk loader)")
    End Sub
End Class
