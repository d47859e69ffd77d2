<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAdminCleanSystem
    Inherits BS_CTRL_Base.Form

    'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ctlBTN_Ok As BS_CTRL_Base.Button
    Friend WithEvents ctlBTN_Cancel As BS_CTRL_Base.Button
    Friend WithEvents ctlLabel As BS_CTRL_Base.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlBTN_Ok = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_Cancel = New BS_CTRL_Base.Button(Me.components)
        Me.ctlLabel = New BS_CTRL_Base.Label(Me.components)
        Me.SuspendLayout()
        '
        'ctlLabel
        '
        Me.ctlLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlLabel.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlLabel.Location = New System.Drawing.Point(8, 8)
        Me.ctlLabel.Name = "ctlLabel"
        Me.ctlLabel.Size = New System.Drawing.Size(792, 48)
        Me.ctlLabel.TabIndex = 84
        Me.ctlLabel.Text = "This form will delete the temporary images of RenroVex, and its error logs, unfinished export " & _
            "files and profiles that are older than 15 days.  Click Ok to clean up."
        Me.ctlLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'dlgAdminCleanSystem
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(800, 198)
        Me.ControlBox = False
        Me.Controls.Add(Me.ctlBTN_Cancel)
        Me.Controls.Add(Me.ctlBTN_Ok)
        Me.Controls.Add(Me.ctlLabel)
        Me.KeyPreview = True
        Me.Name = "dlgAdminCleanSystem"
        Me.ShowInTaskbar = True
        Me.Text = "RenroVex Technologies Clean System"
        Me.ResumeLayout(False)

    End Sub

End Class
