''' <summary>A blank wildlife observation form (APP_ENTRY_WILDLIFE_GENERAL_OBSERVATIONS).</summary>
Public Class RPT_WILDLIFE_GENERAL_OBSERVATION
    Inherits RPT_FieldForm

    Public Sub New()
        ' Five fields, printed after the Date, Person and Property lines.
        MyBase.New("Wildlife Observation", "Wildlife", "Number Observed", "Time Observed", "Activity", "Direction of Travel")
    End Sub
End Class
