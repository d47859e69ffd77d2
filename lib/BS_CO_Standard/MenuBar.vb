''' <summary>The menu of the open journal, added to the main menu while its window is active.</summary>
Public Class MenuBar
    Public mintJournal_ID As Integer
    Public mobjParentForm As System.Windows.Forms.Form

    Public Sub AddMenuItem()
        Throw New NotImplementedException("Journals: New Journal, Open Journal (password, delete) and the journal window")
    End Sub
End Class
