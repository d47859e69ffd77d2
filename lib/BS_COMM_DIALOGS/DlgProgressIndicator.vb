''' <summary>
''' A small window that tells the user what the program is busy with. While ctlAuto runs, its bar
''' moves, so the user sees that the work goes on.
''' </summary>
Public Class DlgProgressIndicator
    Inherits BS_CTRL_Base.FormDialog

    Public WithEvents ctlMessageInfo As New BS_CTRL_Base.Label
    Public WithEvents ctlAuto As New System.Windows.Forms.Timer
    Private ctlProgress As New System.Windows.Forms.ProgressBar

    Public Sub New()
        ctlMessageInfo.SetBounds(12, 12, 336, 40)
        ctlMessageInfo.TextAlign = ContentAlignment.MiddleCenter
        ctlProgress.SetBounds(12, 60, 336, 16)
        ctlAuto.Interval = 200
        Controls.Add(ctlMessageInfo)
        Controls.Add(ctlProgress)
        ClientSize = New Size(360, 88)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "Please wait"
    End Sub

    Private Sub ctlAuto_Tick(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlAuto.Tick
        ctlProgress.Value = (ctlProgress.Value + 10) Mod (ctlProgress.Maximum + 1)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Refresh()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ctlAuto.Enabled = False
        MyBase.OnFormClosed(e)
    End Sub
End Class
