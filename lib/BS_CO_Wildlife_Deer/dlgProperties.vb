''' <summary>
''' A new journal's name and optional password. Values(1) holds the journal type; OK inserts the
''' APP_JOURNAL row and hands its JOURNAL_ID back in Values(0).
''' </summary>
Public Class dlgProperties
    Inherits BS_CTRL_Base.FormDialog

    ''' <summary>
    ''' The three boxes get tab indexes 0 to 2 in the constructor; OK gets 3 and Cancel gets 4.
    ''' </summary>
    Public WithEvents ctlName As New BS_CTRL_Base.TextBox
    Public WithEvents ctlPassword As New BS_CTRL_Base.TextBox
    Public WithEvents ctlPasswordConfirm As New BS_CTRL_Base.TextBox
    Public WithEvents ctlOK As New BS_CTRL_Base.Button
    Public WithEvents ctlCancel As New BS_CTRL_Base.Button

    Public Sub New()
        Dim lastrCaptions() As String = {"&Name of the journal:", "&Password (optional):", "&Confirm password:"}
        Dim lactlBoxes() As BS_CTRL_Base.TextBox = {ctlName, ctlPassword, ctlPasswordConfirm}
        ' Lines are 30 pixels apart. Each caption sits 3 pixels lower than its box.
        For lintLine As Integer = 0 To 2
            Dim lctlCaption As New BS_CTRL_Base.Label
            lctlCaption.Text = lastrCaptions(lintLine)
            lctlCaption.SetBounds(12, 15 + lintLine * 30, 130, 20)
            lactlBoxes(lintLine).SetBounds(148, 12 + lintLine * 30, 224, 20)
            lactlBoxes(lintLine).TabIndex = lintLine
            Controls.Add(lactlBoxes(lintLine))
            Controls.Add(lctlCaption)
        Next
        ctlName.MaxLength = 100
        ctlPassword.PasswordChar = "*"c
        ctlPasswordConfirm.PasswordChar = "*"c
        ctlOK.Text = "&Ok"
        ctlOK.SetBounds(212, 108, 80, 24)
        ctlOK.TabIndex = 3
        ctlCancel.Text = "&Cancel"
        ' Only Cancel carries a DialogResult. OK closes the dialog only when ctlOK_Click sets
        ' DialogResult after a successful save.
        ctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ctlCancel.SetBounds(292, 108, 80, 24)
        ctlCancel.TabIndex = 4
        Controls.Add(ctlOK)
        Controls.Add(ctlCancel)
        ' Enter runs OK and Escape runs Cancel.
        AcceptButton = ctlOK
        CancelButton = ctlCancel
        ClientSize = New Size(384, 144)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "New Journal"
    End Sub

    Public Overrides Sub InfoValid(ByVal vobjSender As Object)
        ' The name is trimmed, so a name of only spaces is rejected. Two empty passwords match and
        ' pass.
        If ctlName.Text.Trim.Length = 0 Then Throw New Exception("[INPUTERROR]Please enter a name for the journal.")
        If ctlPassword.Text <> ctlPasswordConfirm.Text Then Throw New Exception("[INPUTERROR]The password and its confirmation are not the same.")
    End Sub

    ''' <summary>Inserts the journal under the next free JOURNAL_ID; no password is stored as NULL.</summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        Dim lobjJournal As New TBL_APP_JOURNAL
        ' The new ID is taken before the insert and handed back through Values(0) only after the
        ' insert succeeds.
        Dim lintJournal_ID As Integer = CInt(lobjJournal.GetNextPrimaryKey())
        ' The same timestamp goes into both DATE_CREATED and DATE_LC.
        Dim lstrNow As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim lstrPassword As String
        ' Only empty text maps to Nothing; a password made of spaces is kept as typed.
        If ctlPassword.Text.Length = 0 Then
            lstrPassword = Nothing
        Else
            lstrPassword = ctlPassword.Text
        End If
        ' The arguments follow the same order as the update in mdcJournal.InfoSave. Address,
        ' owner, image, description, property and comment stay Nothing. The last flag is True
        ' here, for a new row, and False there.
        lobjJournal.InsertUpdate(Nothing, Nothing, Nothing, lstrNow, lstrNow, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
            lintJournal_ID, ctlName.Text.Trim, lstrPassword, Values(1), True)
        Values(0) = lintJournal_ID
    End Sub

    ''' <summary>
    ''' Validation runs before saving. Any exception, from input or from the database, goes to
    ''' HandleError and leaves DialogResult unset, so the dialog stays open for correction.
    ''' </summary>
    Private Sub ctlOK_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlOK.Click
        Try
            InfoValid(Me)
            InfoSave(Me)
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub
End Class
