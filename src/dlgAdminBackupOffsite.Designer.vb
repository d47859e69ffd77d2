<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAdminBackupOffsite
    Inherits BS_CTRL_Base.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents Label5 As BS_CTRL_Base.Label
    Friend WithEvents ctlTrial_No As BS_CTRL_Base.RadioButton
    Friend WithEvents ctlTrial_Yes As BS_CTRL_Base.RadioButton
    Friend WithEvents ctlBTN_Ok As BS_CTRL_Base.Button
    Friend WithEvents ctlBTN_Cancel As BS_CTRL_Base.Button
    Friend WithEvents ctlPanel_Trial As System.Windows.Forms.Panel
    Friend WithEvents ctlLabel_Trial As BS_CTRL_Base.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Protected WithEvents Label1 As BS_CTRL_Base.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label5 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlBTN_Ok = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_Cancel = New BS_CTRL_Base.Button(Me.components)
        Me.ctlPanel_Trial = New System.Windows.Forms.Panel
        Me.ctlTrial_No = New BS_CTRL_Base.RadioButton(Me.components)
        Me.ctlTrial_Yes = New BS_CTRL_Base.RadioButton(Me.components)
        Me.ctlLabel_Trial = New BS_CTRL_Base.Label(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlPanel_Trial.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(792, 32)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "This form will allow you to place a copy of your database on the RenroVex website." & _
            "  To be able to use this functionality you will need to purchase our subscription " & _
            "package on our website (www.trailcam-services.example)."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlBTN_Ok
        '
        Me.ctlBTN_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Ok.BackColor = System.Drawing.SystemColors.Control
        Me.ctlBTN_Ok.ColorDefault = System.Drawing.SystemColors.ControlText
        Me.ctlBTN_Ok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBTN_Ok.Location = New System.Drawing.Point(712, 160)
        Me.ctlBTN_Ok.Name = "ctlBTN_Ok"
        Me.ctlBTN_Ok.Size = New System.Drawing.Size(80, 24)
        Me.ctlBTN_Ok.TabIndex = 3
        Me.ctlBTN_Ok.Text = "&Ok"
        '
        'ctlBTN_Cancel
        '
        Me.ctlBTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Cancel.ColorDefault = System.Drawing.SystemColors.ControlText
        Me.ctlBTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ctlBTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBTN_Cancel.Location = New System.Drawing.Point(8, 160)
        Me.ctlBTN_Cancel.Name = "ctlBTN_Cancel"
        Me.ctlBTN_Cancel.Size = New System.Drawing.Size(80, 24)
        Me.ctlBTN_Cancel.TabIndex = 132
        Me.ctlBTN_Cancel.TabStop = False
        Me.ctlBTN_Cancel.Text = "Cancel"
        '
        'ctlPanel_Trial
        '
        Me.ctlPanel_Trial.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ctlPanel_Trial.Controls.Add(Me.ctlTrial_No)
        Me.ctlPanel_Trial.Controls.Add(Me.ctlTrial_Yes)
        Me.ctlPanel_Trial.Location = New System.Drawing.Point(424, 128)
        Me.ctlPanel_Trial.Name = "ctlPanel_Trial"
        Me.ctlPanel_Trial.Size = New System.Drawing.Size(200, 24)
        Me.ctlPanel_Trial.TabIndex = 1
        Me.ctlPanel_Trial.TabStop = True
        '
        'ctlTrial_No
        '
        Me.ctlTrial_No.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlTrial_No.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ctlTrial_No.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlTrial_No.Location = New System.Drawing.Point(120, 4)
        Me.ctlTrial_No.Name = "ctlTrial_No"
        Me.ctlTrial_No.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ctlTrial_No.Size = New System.Drawing.Size(72, 16)
        Me.ctlTrial_No.TabIndex = 1
        Me.ctlTrial_No.Text = "No"
        Me.ctlTrial_No.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctlTrial_No.ValueOriginal = Nothing
        '
        'ctlTrial_Yes
        '
        Me.ctlTrial_Yes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlTrial_Yes.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ctlTrial_Yes.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlTrial_Yes.Location = New System.Drawing.Point(8, 4)
        Me.ctlTrial_Yes.Name = "ctlTrial_Yes"
        Me.ctlTrial_Yes.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ctlTrial_Yes.Size = New System.Drawing.Size(88, 16)
        Me.ctlTrial_Yes.TabIndex = 0
        Me.ctlTrial_Yes.TabStop = True
        Me.ctlTrial_Yes.Text = "Yes"
        Me.ctlTrial_Yes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctlTrial_Yes.ValueOriginal = Nothing
        '
        'ctlLabel_Trial
        '
        Me.ctlLabel_Trial.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ctlLabel_Trial.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ctlLabel_Trial.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlLabel_Trial.Location = New System.Drawing.Point(72, 128)
        Me.ctlLabel_Trial.Name = "ctlLabel_Trial"
        Me.ctlLabel_Trial.Size = New System.Drawing.Size(344, 24)
        Me.ctlLabel_Trial.TabIndex = 134
        Me.ctlLabel_Trial.Text = "Would you like to backup your images?"
        Me.ctlLabel_Trial.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label7.Location = New System.Drawing.Point(0, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(800, 16)
        Me.Label7.TabIndex = 137
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(792, 32)
        Me.Label1.TabIndex = 140
        Me.Label1.Text = "If you need to obtain your backup copy please contact our RenroVex Support Staff (" & _
            "http://support.trailcam-services.example)."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dlgAdminBackupOffsite
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(800, 198)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ctlPanel_Trial)
        Me.Controls.Add(Me.ctlLabel_Trial)
        Me.Controls.Add(Me.ctlBTN_Cancel)
        Me.Controls.Add(Me.ctlBTN_Ok)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Name = "dlgAdminBackupOffsite"
        Me.ShowInTaskbar = True
        Me.Text = "RenroVex Technologies OffSite Backup"
        Me.ctlPanel_Trial.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
