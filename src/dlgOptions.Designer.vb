Partial Class dlgOptions

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Friend WithEvents ctlCancel As BS_CTRL_Base.Button
  Friend WithEvents ctlOK As BS_CTRL_Base.Button
  Protected WithEvents Label3 As BS_CTRL_Base.Label
  Friend WithEvents ctlGroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents Label12 As BS_CTRL_Base.Label
  Protected WithEvents Label1 As BS_CTRL_Base.Label
  Friend WithEvents Label2 As BS_CTRL_Base.Label
  Protected WithEvents ctlFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
  Protected WithEvents ctlPathDatabase_Current As BS_CTRL_Base.TextBox
  Protected WithEvents ctlBrowse_Current As BS_CTRL_Base.Button
  Protected WithEvents ctlFlag_TimeEntry As BS_CTRL_Base.CheckBox
  Protected WithEvents ctlPathDatabase_New As BS_CTRL_Base.TextBox
  Protected WithEvents ctlBrowse_New As BS_CTRL_Base.Button
  Friend WithEvents Label4 As BS_CTRL_Base.Label
  Friend WithEvents ctlTimeEntry_Sample As BS_CTRL_Custom.Time
  Friend WithEvents ctlLabel_TimeExact1 As BS_CTRL_Base.Label
  Friend WithEvents ctlLabel_TimeExact2 As BS_CTRL_Base.Label
  Protected WithEvents ctlFlag_DecimalDegrees As BS_CTRL_Base.CheckBox
  Friend WithEvents ctlDecimalDegree_Sample As BS_CO_Standard.LatitudeAndLongitude
  Protected WithEvents ctlFlag_DefaultBackgroundImage As BS_CTRL_Base.CheckBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Label6 As BS_CTRL_Base.Label
  Protected WithEvents ctlBTN_ReportLogo As BS_CTRL_Base.Button
  Friend WithEvents ctlReportLogo As BS_CTRL_Base.PictureBox
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Protected WithEvents ctlBTN_ReportLogo_Delete As BS_CTRL_Base.Button
  Protected WithEvents ctlFlag_DecimalMinutes As BS_CTRL_Base.CheckBox

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgOptions))
    Me.ctlCancel = New BS_CTRL_Base.Button(components)
    Me.ctlOK = New BS_CTRL_Base.Button(components)
    Me.ctlPathDatabase_Current = New BS_CTRL_Base.TextBox(components)
    Me.ctlBrowse_Current = New BS_CTRL_Base.Button(components)
    Me.Label3 = New BS_CTRL_Base.Label(components)
    Me.ctlFlag_TimeEntry = New BS_CTRL_Base.CheckBox(components)
    Me.ctlGroupBox = New System.Windows.Forms.GroupBox
    Me.Label1 = New BS_CTRL_Base.Label(components)
    Me.ctlPathDatabase_New = New BS_CTRL_Base.TextBox(components)
    Me.ctlBrowse_New = New BS_CTRL_Base.Button(components)
    Me.Label12 = New BS_CTRL_Base.Label(components)
    Me.Label2 = New BS_CTRL_Base.Label(components)
    Me.ctlFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
    Me.Label4 = New BS_CTRL_Base.Label(components)
    Me.ctlTimeEntry_Sample = New BS_CTRL_Custom.Time
    Me.ctlLabel_TimeExact1 = New BS_CTRL_Base.Label(components)
    Me.ctlLabel_TimeExact2 = New BS_CTRL_Base.Label(components)
    Me.ctlFlag_DecimalDegrees = New BS_CTRL_Base.CheckBox(components)
    Me.ctlDecimalDegree_Sample = New BS_CO_Standard.LatitudeAndLongitude
    Me.ctlFlag_DefaultBackgroundImage = New BS_CTRL_Base.CheckBox(components)
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.ctlBTN_ReportLogo_Delete = New BS_CTRL_Base.Button(components)
    Me.ctlReportLogo = New BS_CTRL_Base.PictureBox(components)
    Me.ctlBTN_ReportLogo = New BS_CTRL_Base.Button(components)
    Me.Label6 = New BS_CTRL_Base.Label(components)
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.ctlFlag_DecimalMinutes = New BS_CTRL_Base.CheckBox(components)
    Me.ctlGroupBox.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ctlCancel
    '
    Me.ctlCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
    Me.ctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.ctlCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.ctlCancel.Location = New System.Drawing.Point(510, 528)
    Me.ctlCancel.Name = "ctlCancel"
    Me.ctlCancel.Size = New System.Drawing.Size(80, 24)
    Me.ctlCancel.TabIndex = 4
    Me.ctlCancel.Text = "&Cancel"
    '
    'ctlOK
    '
    Me.ctlOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
    Me.ctlOK.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.ctlOK.Location = New System.Drawing.Point(424, 528)
    Me.ctlOK.Name = "ctlOK"
    Me.ctlOK.Size = New System.Drawing.Size(80, 24)
    Me.ctlOK.TabIndex = 3
    Me.ctlOK.Text = "&Ok"
    '
    'ctlPathDatabase_Current
    '
    Me.ctlPathDatabase_Current.AllowAlpha = True
    Me.ctlPathDatabase_Current.AllowDecimal = True
    Me.ctlPathDatabase_Current.AllowNegative = False
    Me.ctlPathDatabase_Current.AllowNumeric = True
    Me.ctlPathDatabase_Current.AllowSpace = True
    Me.ctlPathDatabase_Current.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlPathDatabase_Current.Location = New System.Drawing.Point(152, 48)
    Me.ctlPathDatabase_Current.Name = "ctlPathDatabase_Current"
    Me.ctlPathDatabase_Current.Size = New System.Drawing.Size(326, 20)
    Me.ctlPathDatabase_Current.TabIndex = 83
    Me.ctlPathDatabase_Current.Text = ""
    Me.ctlPathDatabase_Current.ValueOriginal = Nothing
    '
    'ctlBrowse_Current
    '
    Me.ctlBrowse_Current.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlBrowse_Current.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.ctlBrowse_Current.Location = New System.Drawing.Point(486, 48)
    Me.ctlBrowse_Current.Name = "ctlBrowse_Current"
    Me.ctlBrowse_Current.Size = New System.Drawing.Size(96, 21)
    Me.ctlBrowse_Current.TabIndex = 84
    Me.ctlBrowse_Current.Text = "Browse ..."
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(24, 48)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(120, 24)
    Me.Label3.TabIndex = 85
    Me.Label3.Text = "File Path to Database:"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ctlFlag_TimeEntry
    '
    Me.ctlFlag_TimeEntry.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.ctlFlag_TimeEntry.Location = New System.Drawing.Point(24, 120)
    Me.ctlFlag_TimeEntry.Name = "ctlFlag_TimeEntry"
    Me.ctlFlag_TimeEntry.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.ctlFlag_TimeEntry.Size = New System.Drawing.Size(120, 40)
    Me.ctlFlag_TimeEntry.TabIndex = 90
    Me.ctlFlag_TimeEntry.Text = "Always enter Exact Time"
    Me.ctlFlag_TimeEntry.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.ctlFlag_TimeEntry.ValueOriginal = Nothing
    '
    'ctlGroupBox
    '
    Me.ctlGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlGroupBox.Controls.Add(Me.Label1)
    Me.ctlGroupBox.Controls.Add(Me.ctlPathDatabase_New)
    Me.ctlGroupBox.Controls.Add(Me.ctlBrowse_New)
    Me.ctlGroupBox.Controls.Add(Me.Label12)
    Me.ctlGroupBox.Location = New System.Drawing.Point(8, 424)
    Me.ctlGroupBox.Name = "ctlGroupBox"
    Me.ctlGroupBox.Size = New System.Drawing.Size(582, 80)
    Me.ctlGroupBox.TabIndex = 111
    Me.ctlGroupBox.TabStop = False
    Me.ctlGroupBox.Text = "New Location of Database"
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(16, 48)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(120, 24)
    Me.Label1.TabIndex = 119
    Me.Label1.Text = "File Path to Database:"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ctlPathDatabase_New
    '
    Me.ctlPathDatabase_New.AllowAlpha = True
    Me.ctlPathDatabase_New.AllowDecimal = True
    Me.ctlPathDatabase_New.AllowNegative = False
    Me.ctlPathDatabase_New.AllowNumeric = True
    Me.ctlPathDatabase_New.AllowSpace = True
    Me.ctlPathDatabase_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlPathDatabase_New.Location = New System.Drawing.Point(144, 48)
    Me.ctlPathDatabase_New.Name = "ctlPathDatabase_New"
    Me.ctlPathDatabase_New.Size = New System.Drawing.Size(326, 20)
    Me.ctlPathDatabase_New.TabIndex = 117
    Me.ctlPathDatabase_New.Text = ""
    Me.ctlPathDatabase_New.ValueOriginal = Nothing
    '
    'ctlBrowse_New
    '
    Me.ctlBrowse_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlBrowse_New.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.ctlBrowse_New.Location = New System.Drawing.Point(478, 48)
    Me.ctlBrowse_New.Name = "ctlBrowse_New"
    Me.ctlBrowse_New.Size = New System.Drawing.Size(96, 21)
    Me.ctlBrowse_New.TabIndex = 118
    Me.ctlBrowse_New.Text = "Browse ..."
    '
    'Label12
    '
    Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.ForeColor = System.Drawing.SystemColors.Highlight
    Me.Label12.Location = New System.Drawing.Point(8, 16)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(566, 32)
    Me.Label12.TabIndex = 116
    Me.Label12.Text = "Select the directory you would like to move the database to."
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
    Me.Label2.Location = New System.Drawing.Point(8, 8)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(566, 32)
    Me.Label2.TabIndex = 117
    Me.Label2.Text = "These options affect any applications that uses the database specified."
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.SystemColors.Highlight
    Me.Label4.Location = New System.Drawing.Point(8, 88)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(566, 32)
    Me.Label4.TabIndex = 119
    Me.Label4.Text = "These options affect any applications that uses the database specified."
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ctlTimeEntry_Sample
    '
    Me.ctlTimeEntry_Sample.Location = New System.Drawing.Point(152, 120)
    Me.ctlTimeEntry_Sample.Name = "ctlTimeEntry_Sample"
    Me.ctlTimeEntry_Sample.Size = New System.Drawing.Size(124, 20)
    Me.ctlTimeEntry_Sample.TabIndex = 120
    Me.ctlTimeEntry_Sample.Value = Nothing
    Me.ctlTimeEntry_Sample.ValueOriginal = Nothing
    '
    'ctlLabel_TimeExact1
    '
    Me.ctlLabel_TimeExact1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlLabel_TimeExact1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ctlLabel_TimeExact1.ForeColor = System.Drawing.Color.DarkSalmon
    Me.ctlLabel_TimeExact1.Location = New System.Drawing.Point(152, 144)
    Me.ctlLabel_TimeExact1.Name = "ctlLabel_TimeExact1"
    Me.ctlLabel_TimeExact1.Size = New System.Drawing.Size(422, 40)
    Me.ctlLabel_TimeExact1.TabIndex = 121
    Me.ctlLabel_TimeExact1.Text = "To use this control the check box to the left when checked indicates that the val" & _
        "ue will be saved to the database."
    Me.ctlLabel_TimeExact1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ctlLabel_TimeExact2
    '
    Me.ctlLabel_TimeExact2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlLabel_TimeExact2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ctlLabel_TimeExact2.ForeColor = System.Drawing.Color.DarkSalmon
    Me.ctlLabel_TimeExact2.Location = New System.Drawing.Point(152, 184)
    Me.ctlLabel_TimeExact2.Name = "ctlLabel_TimeExact2"
    Me.ctlLabel_TimeExact2.Size = New System.Drawing.Size(422, 40)
    Me.ctlLabel_TimeExact2.TabIndex = 123
    Me.ctlLabel_TimeExact2.Text = "The up and down arrows will increment the selected hour, minute, or second."
    Me.ctlLabel_TimeExact2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ctlFlag_DecimalDegrees
    '
    Me.ctlFlag_DecimalDegrees.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.ctlFlag_DecimalDegrees.Location = New System.Drawing.Point(24, 240)
    Me.ctlFlag_DecimalDegrees.Name = "ctlFlag_DecimalDegrees"
    Me.ctlFlag_DecimalDegrees.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.ctlFlag_DecimalDegrees.Size = New System.Drawing.Size(112, 40)
    Me.ctlFlag_DecimalDegrees.TabIndex = 124
    Me.ctlFlag_DecimalDegrees.Text = "Always enter Decimal Degrees"
    Me.ctlFlag_DecimalDegrees.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.ctlFlag_DecimalDegrees.ValueOriginal = Nothing
    '
    'ctlDecimalDegree_Sample
    '
    Me.ctlDecimalDegree_Sample.Latitude = ""
    Me.ctlDecimalDegree_Sample.Location = New System.Drawing.Point(152, 240)
    Me.ctlDecimalDegree_Sample.Longitude = ""
    Me.ctlDecimalDegree_Sample.Name = "ctlDecimalDegree_Sample"
    Me.ctlDecimalDegree_Sample.Size = New System.Drawing.Size(328, 74)
    Me.ctlDecimalDegree_Sample.TabIndex = 126
    '
    'ctlFlag_DefaultBackgroundImage
    '
    Me.ctlFlag_DefaultBackgroundImage.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.ctlFlag_DefaultBackgroundImage.Location = New System.Drawing.Point(8, 512)
    Me.ctlFlag_DefaultBackgroundImage.Name = "ctlFlag_DefaultBackgroundImage"
    Me.ctlFlag_DefaultBackgroundImage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.ctlFlag_DefaultBackgroundImage.Size = New System.Drawing.Size(224, 24)
    Me.ctlFlag_DefaultBackgroundImage.TabIndex = 127
    Me.ctlFlag_DefaultBackgroundImage.Text = "Display RenroVex Image as background."
    Me.ctlFlag_DefaultBackgroundImage.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.ctlFlag_DefaultBackgroundImage.ValueOriginal = Nothing
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox1.Controls.Add(Me.ctlBTN_ReportLogo_Delete)
    Me.GroupBox1.Controls.Add(Me.ctlReportLogo)
    Me.GroupBox1.Controls.Add(Me.ctlBTN_ReportLogo)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Location = New System.Drawing.Point(8, 328)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(582, 88)
    Me.GroupBox1.TabIndex = 128
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Default Report Logo"
    '
    'ctlBTN_ReportLogo_Delete
    '
    Me.ctlBTN_ReportLogo_Delete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlBTN_ReportLogo_Delete.ColorTransparent = System.Drawing.Color.White
    Me.ctlBTN_ReportLogo_Delete.Image = CType(resources.GetObject("ctlBTN_ReportLogo_Delete.Image"), System.Drawing.Image)
    Me.ctlBTN_ReportLogo_Delete.ImageAlign = System.Drawing.ContentAlignment.BottomRight
    Me.ctlBTN_ReportLogo_Delete.Location = New System.Drawing.Point(8, 56)
    Me.ctlBTN_ReportLogo_Delete.Name = "ctlBTN_ReportLogo_Delete"
    Me.ctlBTN_ReportLogo_Delete.Size = New System.Drawing.Size(24, 21)
    Me.ctlBTN_ReportLogo_Delete.TabIndex = 120
    Me.ctlBTN_ReportLogo_Delete.ToolTip = "Delete the currently report logo image."
    '
    'ctlReportLogo
    '
    Me.ctlReportLogo.AllowDrop = True
    Me.ctlReportLogo.BackColor = System.Drawing.SystemColors.Control
    Me.ctlReportLogo.ColorTitleDefault = System.Drawing.Color.GhostWhite
    Me.ctlReportLogo.ColorTitleFocus = System.Drawing.Color.Blue
    Me.ctlReportLogo.FlagDisplayBestFit = False
    Me.ctlReportLogo.FlagPerformBestFit = False
    Me.ctlReportLogo.FlagReadOnly = True
    Me.ctlReportLogo.FontTitleDefault = Nothing
    Me.ctlReportLogo.FontTitleFocus = Nothing
    Me.ctlReportLogo.Location = New System.Drawing.Point(424, 16)
    Me.ctlReportLogo.Name = "ctlReportLogo"
    Me.ctlReportLogo.Size = New System.Drawing.Size(152, 64)
    Me.ctlReportLogo.TabIndex = 119
    Me.ctlReportLogo.TabStop = False
    Me.ctlReportLogo.Title = Nothing
    Me.ctlReportLogo.ValueOriginal = Nothing
    '
    'ctlBTN_ReportLogo
    '
    Me.ctlBTN_ReportLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlBTN_ReportLogo.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.ctlBTN_ReportLogo.Location = New System.Drawing.Point(312, 48)
    Me.ctlBTN_ReportLogo.Name = "ctlBTN_ReportLogo"
    Me.ctlBTN_ReportLogo.Size = New System.Drawing.Size(96, 21)
    Me.ctlBTN_ReportLogo.TabIndex = 118
    Me.ctlBTN_ReportLogo.Text = "Browse ..."
    '
    'Label6
    '
    Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.SystemColors.Highlight
    Me.Label6.Location = New System.Drawing.Point(8, 16)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(408, 24)
    Me.Label6.TabIndex = 116
    Me.Label6.Text = "Select the default report logo you would like to have on your reports."
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ctlFlag_DecimalMinutes
    '
    Me.ctlFlag_DecimalMinutes.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.ctlFlag_DecimalMinutes.Location = New System.Drawing.Point(24, 272)
    Me.ctlFlag_DecimalMinutes.Name = "ctlFlag_DecimalMinutes"
    Me.ctlFlag_DecimalMinutes.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.ctlFlag_DecimalMinutes.Size = New System.Drawing.Size(112, 40)
    Me.ctlFlag_DecimalMinutes.TabIndex = 129
    Me.ctlFlag_DecimalMinutes.Text = "Always enter Decimal Minutes"
    Me.ctlFlag_DecimalMinutes.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.ctlFlag_DecimalMinutes.ValueOriginal = Nothing
    '
    'dlgOptions
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.AutoScroll = True
    Me.AutoScrollMinSize = New System.Drawing.Size(590, 500)
    Me.ClientSize = New System.Drawing.Size(598, 566)
    Me.Controls.Add(Me.ctlFlag_DecimalMinutes)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.ctlFlag_DefaultBackgroundImage)
    Me.Controls.Add(Me.ctlFlag_DecimalDegrees)
    Me.Controls.Add(Me.ctlDecimalDegree_Sample)
    Me.Controls.Add(Me.ctlTimeEntry_Sample)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.ctlPathDatabase_Current)
    Me.Controls.Add(Me.ctlBrowse_Current)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.ctlCancel)
    Me.Controls.Add(Me.ctlOK)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.ctlLabel_TimeExact1)
    Me.Controls.Add(Me.ctlLabel_TimeExact2)
    Me.Controls.Add(Me.ctlFlag_TimeEntry)
    Me.Controls.Add(Me.ctlGroupBox)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(606, 600)
    Me.Name = "dlgOptions"
    Me.Text = "Program Options"
    Me.ctlGroupBox.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
