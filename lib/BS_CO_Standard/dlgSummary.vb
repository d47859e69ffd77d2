''' <summary>A journal's summary, with a hidden Delete Journal button that answers Yes.</summary>
Public Class dlgSummary
    Inherits BS_CTRL_Base.FormDialog

    Public Label6 As New BS_CTRL_Base.Label
    Public ctlBTN_DeleteJournal As New BS_CTRL_Base.Button

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Throw New NotImplementedException("Journals: New Journal, Open Journal (password, delete) and the journal window")
    End Sub
End Class
