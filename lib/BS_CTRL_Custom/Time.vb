''' <summary>A time entry: an exact time (ctlTimeExact) or a time of day to choose (ctlTimeSelection).</summary>
Public Class Time
    Inherits System.Windows.Forms.UserControl

    Public ctlTimeExact As New BS_CTRL_Base.TextBox
    Public ctlTimeSelection As New BS_CTRL_Base.ComboBox
    Public ValueOriginal As Object

    Public Property Value() As Object
        Get
        Throw New NotImplementedException("Program > Options")
        End Get
        Set(ByVal vobjValue As Object)
        End Set
    End Property
End Class
