''' <summary>The directory windows: the rows of a directory table for the journal in Values(0).</summary>
Public Class mdcDirectory
    Inherits BS_CTRL_Base.FormDialog

    Public mbolListView_DoubleClick_OpenEdit As Boolean

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Throw New NotImplementedException("Directories and the directory reports (All Journals menu and the journal's menu)")
    End Sub
End Class
