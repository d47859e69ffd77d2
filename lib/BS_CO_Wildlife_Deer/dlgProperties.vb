''' <summary>A new journal's name and password.</summary>
Public Class dlgProperties
    Inherits BS_CTRL_Base.FormDialog

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Throw New NotImplementedException("Journals: New Journal, Open Journal (password, delete) and the journal window")
    End Sub
End Class
