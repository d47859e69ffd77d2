Public Class mdcDirWildlifeType
    Inherits mdcDirectory
End Class
