''' <summary>A blank deer harvest form: the wildlife harvest's fields (APP_ENTRY_WILDLIFE_HARVESTINFO).</summary>
Public Class RPT_WILDLIFE_DEER_HARVEST
    Inherits RPT_FieldForm

    Public Sub New()
        MyBase.New("Deer Harvest", RPT_WILDLIFE_GENERAL_HARVEST.HarvestFields)
    End Sub
End Class
