Public Class mdcDirTaskType
    Inherits BS_CO_Wildlife.mdcDirectory
End Class
