''' <summary>
''' Picks one value from pictures: one button per value, showing the value's picture (a blank
''' placeholder, as no pictures ship) above the value as its text. A click puts the value in
''' mobjValue and closes the dialog with OK; closed in any other way, mobjValue stays Nothing.
''' </summary>
Public MustInherit Class dlgSelectionImage
    Inherits BS_CTRL_Base.FormDialog

    Public mobjValue As Object
    Private Const mintCOLUMNS As Integer = 5

    ''' <summary>The values to choose from, each with its tool tip (or Nothing).</summary>
    Protected MustOverride Function Choices() As List(Of KeyValuePair(Of String, String))

    Protected Sub New(ByVal vstrTitle As String)
        Text = vstrTitle
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim lobjChoices As List(Of KeyValuePair(Of String, String)) = Choices()
        Dim lobjPicture As New Bitmap(96, 72)
        Using lobjGraphics As Graphics = Graphics.FromImage(lobjPicture)
            lobjGraphics.Clear(Color.Gainsboro)
            lobjGraphics.DrawRectangle(Pens.Silver, 0, 0, 95, 71)
        End Using
        For lintIndex As Integer = 0 To lobjChoices.Count - 1
            Dim lctlButton As New BS_CTRL_Base.Button
            lctlButton.Image = lobjPicture
            lctlButton.TextImageRelation = TextImageRelation.ImageAboveText
            lctlButton.Text = lobjChoices(lintIndex).Key
            lctlButton.Tag = lobjChoices(lintIndex).Key
            If lobjChoices(lintIndex).Value IsNot Nothing Then lctlButton.ToolTip = lobjChoices(lintIndex).Value
            lctlButton.SetBounds(12 + (lintIndex Mod mintCOLUMNS) * 116, 12 + (lintIndex \ mintCOLUMNS) * 112, 108, 104)
            AddHandler lctlButton.Click, AddressOf Choice_Click
            Controls.Add(lctlButton)
        Next
        Dim lintRows As Integer = Math.Max((lobjChoices.Count + mintCOLUMNS - 1) \ mintCOLUMNS, 1)
        Dim lctlCancel As New BS_CTRL_Base.Button
        lctlCancel.Text = "&Cancel"
        lctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        lctlCancel.SetBounds(12 + (Math.Min(lobjChoices.Count, mintCOLUMNS) - 1) * 116 + 108 - 88, 12 + lintRows * 112, 88, 24)
        Controls.Add(lctlCancel)
        CancelButton = lctlCancel
        ClientSize = New Size(lctlCancel.Right + 12, lctlCancel.Bottom + 12)
        MyBase.OnLoad(e)
    End Sub

    Private Sub Choice_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs)
        mobjValue = CType(vobjSender, Control).Tag
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
