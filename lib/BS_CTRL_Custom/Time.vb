''' <summary>
''' A time entry that shows one of two boxes: an exact time (ctlTimeExact: the up and down arrows
''' step the selected hour, minute or second, and its check box says whether a time is given) or a
''' time of day chosen from the quarter hours of a day (ctlTimeSelection). Value is the time as
''' short time text, as the entry tables keep it, or Nothing; it follows the box changed last.
''' </summary>
Public Class Time
    Inherits System.Windows.Forms.UserControl

    Public WithEvents ctlTimeExact As New System.Windows.Forms.DateTimePicker
    Public WithEvents ctlTimeSelection As New BS_CTRL_Base.ComboBox
    Public ValueOriginal As Object

    Private mobjValue As Object
    Private mbolSetting As Boolean

    Public Sub New()
        ctlTimeExact.Format = DateTimePickerFormat.Time
        ctlTimeExact.ShowUpDown = True
        ctlTimeExact.ShowCheckBox = True
        ctlTimeExact.Checked = False
        ctlTimeExact.Dock = DockStyle.Fill
        ctlTimeSelection.Dock = DockStyle.Fill
        ctlTimeSelection.AutoComplete = True
        ctlTimeSelection.LimitToList = True
        For lintQuarter As Integer = 0 To 95
            ctlTimeSelection.Items.Add(Date.Today.AddMinutes(lintQuarter * 15).ToShortTimeString)
        Next
        Controls.AddRange(New Control() {ctlTimeExact, ctlTimeSelection})
        Size = New Size(124, 20)
    End Sub

    Public Property Value() As Object
        Get
            Return mobjValue
        End Get
        Set(ByVal vobjValue As Object)
            mbolSetting = True
            ctlTimeExact.Checked = IsDate(vobjValue)
            If ctlTimeExact.Checked Then ctlTimeExact.Value = Date.Today.Add(CDate(vobjValue).TimeOfDay)
            If IsDate(vobjValue) Then
                ctlTimeSelection.Text = CDate(vobjValue).ToShortTimeString
            Else
                ctlTimeSelection.Text = ""
            End If
            mbolSetting = False
            If IsDate(vobjValue) Then
                mobjValue = CObj(CDate(vobjValue).ToShortTimeString)
            Else
                mobjValue = Nothing
            End If
        End Set
    End Property

    Private Sub ctlTimeExact_ValueChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlTimeExact.ValueChanged
        If Not mbolSetting Then
            If ctlTimeExact.Checked Then
                mobjValue = CObj(ctlTimeExact.Value.ToShortTimeString)
            Else
                mobjValue = Nothing
            End If
        End If
    End Sub

    Private Sub ctlTimeSelection_TextChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlTimeSelection.TextChanged
        If Not mbolSetting Then
            If ctlTimeSelection.Text.Length = 0 Then
                mobjValue = Nothing
            Else
                mobjValue = CObj(ctlTimeSelection.Text)
            End If
        End If
    End Sub
End Class
