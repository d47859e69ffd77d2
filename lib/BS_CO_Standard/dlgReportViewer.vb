''' <summary>A print preview of its Report, with Print.</summary>
Public Class dlgReportViewer
    Inherits BS_CTRL_Base.FormDialog

    Public Property Report() As Object
        Get
            Return Nothing
        End Get
        Set(ByVal vobjValue As Object)
        Throw New NotImplementedException("Forms menu: the printable field forms and the report viewer")
        End Set
    End Property
End Class
