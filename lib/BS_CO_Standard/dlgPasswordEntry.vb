''' <summary>Asks for a journal's password; closes with OK only for mstrPassword.</summary>
Public Class dlgPasswordEntry
    Inherits BS_CTRL_Base.FormDialog

    ''' <summary>
    ''' Set this before showing the dialog; the entry must equal it exactly, with case and spaces
    ''' counted. In Visual Basic, Nothing and "" compare equal, so when this is Nothing an empty box
    ''' passes.
    ''' </summary>
    Public mstrPassword As String
    Public WithEvents ctlPassword As New BS_CTRL_Base.TextBox
    Public WithEvents ctlOK As New BS_CTRL_Base.Button
    Public WithEvents ctlCancel As New BS_CTRL_Base.Button

    Public Sub New()
        Dim lctlCaption As New BS_CTRL_Base.Label
        lctlCaption.Text = "This journal is protected. Please enter its &password:"
        lctlCaption.SetBounds(12, 12, 296, 20)
        ' Typed characters are shown as asterisks.
        ctlPassword.PasswordChar = "*"c
        ctlPassword.SetBounds(12, 36, 296, 20)
        ctlOK.Text = "&Ok"
        ' ctlOK, unlike ctlCancel, has no DialogResult, so the form stays open until ctlOK_Click
        ' sets one after the check.
        ctlOK.SetBounds(148, 68, 80, 24)
        ctlCancel.Text = "&Cancel"
        ctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ctlCancel.SetBounds(228, 68, 80, 24)
        Controls.AddRange(New System.Windows.Forms.Control() {ctlPassword, lctlCaption, ctlOK, ctlCancel})
        AcceptButton = ctlOK
        CancelButton = ctlCancel
        ClientSize = New Size(320, 104)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Password"
    End Sub

    ''' <summary>A wrong password is reported and the box stays open for another try.</summary>
    Private Sub ctlOK_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlOK.Click
        Try
            ' A wrong entry is thrown, so it reaches the program's error handler like any other
            ' error.
            If ctlPassword.Text <> mstrPassword Then Throw New Exception("[INPUTERROR]The password is not correct.")
            ' Setting DialogResult closes the modal dialog and gives OK to the caller of
            ' ShowDialog.
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
            ' The box gets the focus with its text selected, so the next try replaces the wrong
            ' entry.
            ctlPassword.Focus()
            ctlPassword.SelectAll()
        End Try
    End Sub
End Class
