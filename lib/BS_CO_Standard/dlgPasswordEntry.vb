''' <summary>Asks for a journal's password; closes with OK only for mstrPassword.</summary>
Public Class dlgPasswordEntry
    Inherits BS_CTRL_Base.FormDialog

    Public mstrPassword As String

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Throw New NotImplementedException("Journals: New Journal, Open Journal (password, delete) and the journal window")
    End Sub
End Class
