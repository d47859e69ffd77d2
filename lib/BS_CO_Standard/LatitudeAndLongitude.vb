''' <summary>A GPS position entry, in decimal degrees or in degrees, minutes and seconds.</summary>
Public Class LatitudeAndLongitude
    Inherits System.Windows.Forms.UserControl

    Public ctlLatitude_Decimal, ctlLatitude_Degrees, ctlLatitude_Minutes, ctlLatitude_Seconds As New BS_CTRL_Base.TextBox
    Public ctlLongitude_Decimal, ctlLongitude_Degrees, ctlLongitude_Minutes, ctlLongitude_Seconds As New BS_CTRL_Base.TextBox
    Public Label1, Label2, Label3, Label4, Label5, Label8 As New BS_CTRL_Base.Label

    Public Property Latitude() As String
        Get
        Throw New NotImplementedException("Program > Options")
        End Get
        Set(ByVal vstrValue As String)
        End Set
    End Property

    Public Property Longitude() As String
        Get
        Throw New NotImplementedException("Program > Options")
        End Get
        Set(ByVal vstrValue As String)
        End Set
    End Property
End Class
