''' <summary>A blank wildlife harvest form (APP_ENTRY_WILDLIFE_HARVESTINFO).</summary>
Public Class RPT_WILDLIFE_GENERAL_HARVEST
    Inherits RPT_FieldForm

    ''' <summary>The fields of a harvest, shared with the deer harvest form.</summary>
    Friend Shared ReadOnly HarvestFields() As String = {"Wildlife", "Time of Harvest", "Weapon", "Distance of Shot", "Weight (Live)", "Weight (Field Dressed)", "Estimated Age", "Gender", "Tag No"}

    Public Sub New()
        MyBase.New("Wildlife Harvest", HarvestFields)
    End Sub
End Class
