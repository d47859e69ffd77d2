''' <summary>A blank habitat work form (APP_ENTRY_LANDMANAGEMENT).</summary>
Public Class RPT_LM_HABITAT
    Inherits RPT_FieldForm

    Public Sub New()
        MyBase.New("Habitat Management", "Location", "Task Type", "Acres", "Hours", "Cost")
    End Sub
End Class
