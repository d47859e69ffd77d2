Public Class mdcDirTrackingNos
    Inherits mdcDirectory

    Public mbolTypeSelect As Boolean
End Class
