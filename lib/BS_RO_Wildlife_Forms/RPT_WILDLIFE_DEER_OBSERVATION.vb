''' <summary>A blank deer observation form (APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS).</summary>
Public Class RPT_WILDLIFE_DEER_OBSERVATION
    Inherits RPT_FieldForm

    Public Sub New()
        ' Eight fields follow the Date, Person and Property lines that RPT_FieldForm puts first,
        ' eleven lines in all.
        MyBase.New("Deer Observation", "Time Observed", "Tracking No", "Gender", "Estimated Age (Years)", "Estimated Age (Weeks)", "Antler Score (B&C, Unofficial)", "Sighting Distance", "Movement")
    End Sub
End Class
