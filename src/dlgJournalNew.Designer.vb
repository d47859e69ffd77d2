Partial Class dlgJournalNew
    Inherits BS_CTRL_Base.FormDialog

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ctlLabel = New BS_CTRL_Base.Label(components)
        Me.ctlOK = New BS_CTRL_Base.Button(components)
        Me.ctlCancel = New BS_CTRL_Base.Button(components)
        Me.ctlJournalType = New BS_CTRL_Base.ComboBox(components)
        Me.SuspendLayout()
        '
        'ctlLabel
        '
        Me.ctlLabel.Location = New System.Drawing.Point(8, 8)
        Me.ctlLabel.Name = "ctlLabel"
        Me.ctlLabel.Size = New System.Drawing.Size(144, 48)
        Me.ctlLabel.TabIndex = 0
        Me.ctlLabel.Text = "What type of Journal do you want?"
        '
        'ctlOK
        '
        Me.ctlOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ctlOK.Location = New System.Drawing.Point(168, 40)
        Me.ctlOK.Name = "ctlOK"
        Me.ctlOK.Size = New System.Drawing.Size(80, 24)
        Me.ctlOK.TabIndex = 1
        Me.ctlOK.Text = "&Ok"
        '
        'ctlCancel
        '
        Me.ctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ctlCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ctlCancel.Location = New System.Drawing.Point(248, 40)
        Me.ctlCancel.Name = "ctlCancel"
        Me.ctlCancel.Size = New System.Drawing.Size(80, 24)
        Me.ctlCancel.TabIndex = 2
        Me.ctlCancel.Text = "&Cancel"
        '
        'ctlJournalType
        '
        Me.ctlJournalType.AllowAlpha = True
        Me.ctlJournalType.AllowDecimal = True
        Me.ctlJournalType.AllowNumeric = True
        Me.ctlJournalType.AllowSpace = True
        Me.ctlJournalType.AutoComplete = True
        Me.ctlJournalType.LimitToList = True
        Me.ctlJournalType.Location = New System.Drawing.Point(152, 8)
        Me.ctlJournalType.Name = "ctlJournalType"
        Me.ctlJournalType.Size = New System.Drawing.Size(176, 21)
        Me.ctlJournalType.TabIndex = 0
        Me.ctlJournalType.Text = "ctlComboBox"
        '
        'dlgJournalNew
        '
        Me.AcceptButton = Me.ctlOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ctlCancel
        Me.ClientSize = New System.Drawing.Size(336, 72)
        Me.Controls.Add(Me.ctlJournalType)
        Me.Controls.Add(Me.ctlCancel)
        Me.Controls.Add(Me.ctlOK)
        Me.Controls.Add(Me.ctlLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgJournalNew"
        Me.Text = "Select Type of Journal"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlLabel As BS_CTRL_Base.Label
    Friend WithEvents ctlOK As BS_CTRL_Base.Button
    Friend WithEvents ctlCancel As BS_CTRL_Base.Button
#End Region
    Friend WithEvents ctlJournalType As BS_CTRL_Base.ComboBox

End Class
