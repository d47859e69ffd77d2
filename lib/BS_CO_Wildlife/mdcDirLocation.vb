Public Class mdcDirLocation
    Inherits mdcDirectory
End Class
