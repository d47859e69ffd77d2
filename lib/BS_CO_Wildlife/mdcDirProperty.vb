Public Class mdcDirProperty
    Inherits mdcDirectory
End Class
