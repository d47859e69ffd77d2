Public Class mdcDirReports
    Inherits mdcDirectory

    Public mintJOURNAL_ID As Integer
End Class
