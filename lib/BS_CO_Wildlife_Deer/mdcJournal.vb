''' <summary>A journal's window: its entries and its menu.</summary>
Public Class mdcJournal
    Inherits BS_CTRL_Base.FormMDIChild

    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        Throw New NotImplementedException("Journals: New Journal, Open Journal (password, delete) and the journal window")
    End Sub
End Class
