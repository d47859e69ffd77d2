''' <summary>
''' The About window: the program's title and version.
''' </summary>
Public Class dlgAbout
    Inherits BS_CTRL_Base.FormDialog

    Public WithEvents ctlTitle As New BS_CTRL_Base.Label
    Public WithEvents ctlVersion As New BS_CTRL_Base.Label
    Public WithEvents ctlOK As New BS_CTRL_Base.Button

    Public Sub New()
        ' The entry assembly gives the running program's version; GetEntryAssembly returns Nothing
        ' when the code is called from unmanaged code, and then this library's own assembly gives
        ' the version.
        Dim lobjAssembly As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
        If lobjAssembly Is Nothing Then
            lobjAssembly = GetType(dlgAbout).Assembly
        End If
        Text = "About"
        ctlTitle.Text = mobjApp.ApplicationTitle
        ' Font here is the form's own font, so the title keeps the dialog's typeface, only larger
        ' and bold.
        ctlTitle.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
        ctlTitle.SetBounds(12, 12, 336, 28)
        ctlVersion.Text = "Version " & lobjAssembly.GetName().Version.ToString
        ctlVersion.SetBounds(12, 44, 336, 20)
        ctlOK.Text = "&Ok"
        ' With DialogResult OK the button closes the modal dialog without a Click handler; as both
        ' AcceptButton and CancelButton below, Enter and Escape close it too.
        ctlOK.DialogResult = System.Windows.Forms.DialogResult.OK
        ctlOK.SetBounds(268, 76, 80, 24)
        Controls.AddRange(New System.Windows.Forms.Control() {ctlTitle, ctlVersion, ctlOK})
        AcceptButton = ctlOK
        CancelButton = ctlOK
        ClientSize = New Size(360, 112)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub
End Class
