''' <summary>A blank location form (DIR_LOCATION).</summary>
Public Class RPT_LOCATION
    Inherits RPT_FieldForm

    Public Sub New()
        MyBase.New("Location", "Location Name", "Location Type", "Latitude", "Longitude")
    End Sub
End Class
