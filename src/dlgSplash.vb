''' <summary>
''' The splash window shown while the program starts: its title, shown for a moment, after which it
''' closes itself.
''' </summary>
Public Class dlgSplash
    Inherits BS_CTRL_Base.FormDialog

    Private WithEvents ctlTimer As New Timer
    Private ctlTitle As New BS_CTRL_Base.Label

    Public Sub New()
        ctlTitle.Text = BS_BO_App_Main.Global.mobjApp.ApplicationTitle
        ctlTitle.Font = New Font(Font.FontFamily, 14, FontStyle.Bold)
        ctlTitle.TextAlign = ContentAlignment.MiddleCenter
        ctlTitle.Dock = DockStyle.Fill
        Controls.Add(ctlTitle)
        ClientSize = New Size(400, 160)
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ctlTimer.Interval = 1500
        ctlTimer.Enabled = True
    End Sub

    Private Sub ctlTimer_Tick(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlTimer.Tick
        ctlTimer.Enabled = False
        Close()
    End Sub
End Class
