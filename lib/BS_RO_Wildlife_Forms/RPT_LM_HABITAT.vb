''' <summary>A blank field form to print.</summary>
Public Class RPT_LM_HABITAT
    Inherits System.Drawing.Printing.PrintDocument

    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Throw New NotImplementedException("Forms menu: the printable field forms and the report viewer")
    End Sub
End Class
