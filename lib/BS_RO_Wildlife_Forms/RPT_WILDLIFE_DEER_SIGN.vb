''' <summary>A blank deer sign form (APP_ENTRY_WILDLIFE_DEER_SIGN).</summary>
Public Class RPT_WILDLIFE_DEER_SIGN
    Inherits RPT_FieldForm

    Public Sub New()
        MyBase.New("Deer Sign", "Sign Type", "Sign Size", "Sign Direction", "Sign Age")
    End Sub
End Class
