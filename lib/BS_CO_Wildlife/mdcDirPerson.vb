Public Class mdcDirPerson
    Inherits mdcDirectory
End Class
