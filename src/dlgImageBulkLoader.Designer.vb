Partial Class dlgImageBulkLoader
    Inherits BS_CTRL_Base.FormDialog

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Protected WithEvents ctlDir_Images As BS_CTRL_Base.TextBox
    Protected WithEvents ctlBtn_DirImages As BS_CTRL_Base.Button
    Protected WithEvents ctlJournal As BS_CTRL_Base.TextBox
    Protected WithEvents ctlBtn_SelectJournal As BS_CTRL_Base.Button
    Friend WithEvents ctlFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label2 As BS_CTRL_Base.Label
    Friend WithEvents Label1 As BS_CTRL_Base.Label
    Friend WithEvents Label9 As BS_CTRL_Base.Label
    Friend WithEvents Label10 As BS_CTRL_Base.Label
    Friend WithEvents ctlImageInfo As System.Windows.Forms.GroupBox
    Friend WithEvents ctlNumberObserved As BS_CTRL_Base.TextBox
    Friend WithEvents Label3 As BS_CTRL_Base.Label
    Friend WithEvents ctlSaveImage As System.Windows.Forms.CheckBox
    Friend WithEvents ctlAntler_BooneCrokett As BS_CTRL_Base.TextBox
    Friend WithEvents Label8 As BS_CTRL_Base.Label
    Friend WithEvents ctlBtnImagesAntlerScore As BS_CTRL_Base.Button
    Friend WithEvents ctlBtnImagesAge As BS_CTRL_Base.Button
    Friend WithEvents ctlAge As BS_CTRL_Base.ComboBox
    Friend WithEvents ctlBtnImagesSex As BS_CTRL_Base.Button
    Friend WithEvents ctlSex As BS_CTRL_Base.ComboBox
    Friend WithEvents Label7 As BS_CTRL_Base.Label
    Friend WithEvents Label6 As BS_CTRL_Base.Label
    Friend WithEvents Label4 As BS_CTRL_Base.Label
    Public WithEvents ctlEnterDone As BS_CTRL_Base.Button
    Public WithEvents ctlEnterNew As BS_CTRL_Base.Button
    Friend WithEvents ctlClose As BS_CTRL_Base.Button
    Friend WithEvents ctlPropertyAndLocation As BS_CO_Standard.PropertyAndLocation
    Friend WithEvents ctlPropertyInfo As System.Windows.Forms.GroupBox
    Friend WithEvents ctlImageDirInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As BS_CTRL_Base.Label
    Friend WithEvents Label11 As BS_CTRL_Base.Label
    Friend WithEvents Label12 As BS_CTRL_Base.Label
    Friend WithEvents ctlTrackingNo As BS_CO_Wildlife_Deer.TrackingNo
    Protected WithEvents ctlSetInformation As BS_CTRL_Base.Button
    Public WithEvents ctlImageDisplay As BS_CTRL_Base.PictureBox
    Friend WithEvents ctlGotoImageNext As BS_CTRL_Base.LinkLabel
    Friend WithEvents ctlGotoImageLast As BS_CTRL_Base.LinkLabel
    Friend WithEvents ctlGotoImagePrevious As BS_CTRL_Base.LinkLabel
    Friend WithEvents ctlGotoImageFirst As BS_CTRL_Base.LinkLabel
    Friend WithEvents ctlImageIndicator As BS_CTRL_Base.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgImageBulkLoader))
        Me.ctlImageDirInfo = New System.Windows.Forms.GroupBox
        Me.Label1 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlDir_Images = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlBtn_DirImages = New BS_CTRL_Base.Button(Me.components)
        Me.Label11 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlPropertyInfo = New System.Windows.Forms.GroupBox
        Me.ctlSetInformation = New BS_CTRL_Base.Button(Me.components)
        Me.ctlPropertyAndLocation = New BS_CO_Standard.PropertyAndLocation
        Me.Label2 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlJournal = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlBtn_SelectJournal = New BS_CTRL_Base.Button(Me.components)
        Me.Label9 = New BS_CTRL_Base.Label(Me.components)
        Me.Label10 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ctlImageInfo = New System.Windows.Forms.GroupBox
        Me.ctlImageDisplay = New BS_CTRL_Base.PictureBox(Me.components)
        Me.ctlGotoImageNext = New BS_CTRL_Base.LinkLabel(Me.components)
        Me.ctlGotoImageLast = New BS_CTRL_Base.LinkLabel(Me.components)
        Me.ctlGotoImagePrevious = New BS_CTRL_Base.LinkLabel(Me.components)
        Me.ctlGotoImageFirst = New BS_CTRL_Base.LinkLabel(Me.components)
        Me.ctlImageIndicator = New BS_CTRL_Base.Label(Me.components)
        Me.ctlTrackingNo = New BS_CO_Wildlife_Deer.TrackingNo
        Me.ctlEnterDone = New BS_CTRL_Base.Button(Me.components)
        Me.ctlEnterNew = New BS_CTRL_Base.Button(Me.components)
        Me.ctlClose = New BS_CTRL_Base.Button(Me.components)
        Me.ctlNumberObserved = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlSaveImage = New System.Windows.Forms.CheckBox
        Me.ctlAntler_BooneCrokett = New BS_CTRL_Base.TextBox(Me.components)
        Me.Label12 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlBtnImagesAntlerScore = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBtnImagesAge = New BS_CTRL_Base.Button(Me.components)
        Me.ctlAge = New BS_CTRL_Base.ComboBox(Me.components)
        Me.ctlBtnImagesSex = New BS_CTRL_Base.Button(Me.components)
        Me.ctlSex = New BS_CTRL_Base.ComboBox(Me.components)
        Me.Label7 = New BS_CTRL_Base.Label(Me.components)
        Me.Label6 = New BS_CTRL_Base.Label(Me.components)
        Me.Label4 = New BS_CTRL_Base.Label(Me.components)
        Me.Label3 = New BS_CTRL_Base.Label(Me.components)
        Me.Label8 = New BS_CTRL_Base.Label(Me.components)
        Me.Label5 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlImageDirInfo.SuspendLayout()
        Me.ctlPropertyInfo.SuspendLayout()
        Me.ctlImageInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageDirInfo
        '
        Me.ctlImageDirInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlImageDirInfo.Controls.Add(Me.Label1)
        Me.ctlImageDirInfo.Controls.Add(Me.ctlDir_Images)
        Me.ctlImageDirInfo.Controls.Add(Me.ctlBtn_DirImages)
        Me.ctlImageDirInfo.Controls.Add(Me.Label11)
        Me.ctlImageDirInfo.Location = New System.Drawing.Point(8, 0)
        Me.ctlImageDirInfo.Name = "ctlImageDirInfo"
        Me.ctlImageDirInfo.Size = New System.Drawing.Size(776, 80)
        Me.ctlImageDirInfo.TabIndex = 0
        Me.ctlImageDirInfo.TabStop = False
        Me.ctlImageDirInfo.Text = "Select Location of Images"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Image Directory:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlDir_Images
        '
        Me.ctlDir_Images.AllowAlpha = True
        Me.ctlDir_Images.AllowDecimal = True
        Me.ctlDir_Images.AllowNegative = False
        Me.ctlDir_Images.AllowNumeric = True
        Me.ctlDir_Images.AllowSpace = True
        Me.ctlDir_Images.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDir_Images.Location = New System.Drawing.Point(144, 48)
        Me.ctlDir_Images.Name = "ctlDir_Images"
        Me.ctlDir_Images.Size = New System.Drawing.Size(520, 20)
        Me.ctlDir_Images.TabIndex = 2
        Me.ctlDir_Images.Text = ""
        Me.ctlDir_Images.ValueOriginal = Nothing
        '
        'ctlBtn_DirImages
        '
        Me.ctlBtn_DirImages.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBtn_DirImages.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBtn_DirImages.Location = New System.Drawing.Point(672, 48)
        Me.ctlBtn_DirImages.Name = "ctlBtn_DirImages"
        Me.ctlBtn_DirImages.Size = New System.Drawing.Size(96, 21)
        Me.ctlBtn_DirImages.TabIndex = 3
        Me.ctlBtn_DirImages.Text = "Browse ..."
        Me.ctlBtn_DirImages.ToolTip = "Open a form to select the image folder"
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(760, 32)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Select the directory that contains the images you would like to load into the Bu" & _
            "ckSpy database."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlPropertyInfo
        '
        Me.ctlPropertyInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlPropertyInfo.Controls.Add(Me.ctlSetInformation)
        Me.ctlPropertyInfo.Controls.Add(Me.ctlPropertyAndLocation)
        Me.ctlPropertyInfo.Controls.Add(Me.Label2)
        Me.ctlPropertyInfo.Controls.Add(Me.ctlJournal)
        Me.ctlPropertyInfo.Controls.Add(Me.ctlBtn_SelectJournal)
        Me.ctlPropertyInfo.Location = New System.Drawing.Point(8, 80)
        Me.ctlPropertyInfo.Name = "ctlPropertyInfo"
        Me.ctlPropertyInfo.Size = New System.Drawing.Size(776, 80)
        Me.ctlPropertyInfo.TabIndex = 1
        Me.ctlPropertyInfo.TabStop = False
        Me.ctlPropertyInfo.Text = "Select Journal to Load Images Into"
        '
        'ctlSetInformation
        '
        Me.ctlSetInformation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlSetInformation.Location = New System.Drawing.Point(144, 48)
        Me.ctlSetInformation.Name = "ctlSetInformation"
        Me.ctlSetInformation.Size = New System.Drawing.Size(96, 21)
        Me.ctlSetInformation.TabIndex = 4
        Me.ctlSetInformation.Text = "Set Information"
        Me.ctlSetInformation.ToolTip = "Confirm that the image folder entered is the correct folder"
        '
        'ctlPropertyAndLocation
        '
        Me.ctlPropertyAndLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlPropertyAndLocation.Enabled = False
        Me.ctlPropertyAndLocation.Location = New System.Drawing.Point(448, 24)
        Me.ctlPropertyAndLocation.Name = "ctlPropertyAndLocation"
        Me.ctlPropertyAndLocation.Size = New System.Drawing.Size(320, 48)
        Me.ctlPropertyAndLocation.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Journal:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlJournal
        '
        Me.ctlJournal.AllowAlpha = True
        Me.ctlJournal.AllowDecimal = True
        Me.ctlJournal.AllowNegative = False
        Me.ctlJournal.AllowNumeric = True
        Me.ctlJournal.AllowSpace = True
        Me.ctlJournal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlJournal.Location = New System.Drawing.Point(144, 24)
        Me.ctlJournal.Name = "ctlJournal"
        Me.ctlJournal.ReadOnly = True
        Me.ctlJournal.Size = New System.Drawing.Size(184, 20)
        Me.ctlJournal.TabIndex = 1
        Me.ctlJournal.Text = ""
        Me.ctlJournal.ValueOriginal = Nothing
        '
        'ctlBtn_SelectJournal
        '
        Me.ctlBtn_SelectJournal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBtn_SelectJournal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBtn_SelectJournal.Location = New System.Drawing.Point(336, 24)
        Me.ctlBtn_SelectJournal.Name = "ctlBtn_SelectJournal"
        Me.ctlBtn_SelectJournal.Size = New System.Drawing.Size(96, 21)
        Me.ctlBtn_SelectJournal.TabIndex = 2
        Me.ctlBtn_SelectJournal.Text = "Select ..."
        Me.ctlBtn_SelectJournal.ToolTip = "Open a form to select the Journal to add images too"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(0, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 24)
        Me.Label9.TabIndex = 55
        Me.Label9.Text = "Location:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 24)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "Property:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlFolderBrowserDialog
        '
        Me.ctlFolderBrowserDialog.ShowNewFolderButton = False
        '
        'ctlImageInfo
        '
        Me.ctlImageInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlImageInfo.Controls.Add(Me.ctlImageDisplay)
        Me.ctlImageInfo.Controls.Add(Me.ctlGotoImageNext)
        Me.ctlImageInfo.Controls.Add(Me.ctlGotoImageLast)
        Me.ctlImageInfo.Controls.Add(Me.ctlGotoImagePrevious)
        Me.ctlImageInfo.Controls.Add(Me.ctlGotoImageFirst)
        Me.ctlImageInfo.Controls.Add(Me.ctlImageIndicator)
        Me.ctlImageInfo.Controls.Add(Me.ctlTrackingNo)
        Me.ctlImageInfo.Controls.Add(Me.ctlEnterDone)
        Me.ctlImageInfo.Controls.Add(Me.ctlEnterNew)
        Me.ctlImageInfo.Controls.Add(Me.ctlClose)
        Me.ctlImageInfo.Controls.Add(Me.ctlNumberObserved)
        Me.ctlImageInfo.Controls.Add(Me.ctlSaveImage)
        Me.ctlImageInfo.Controls.Add(Me.ctlAntler_BooneCrokett)
        Me.ctlImageInfo.Controls.Add(Me.Label12)
        Me.ctlImageInfo.Controls.Add(Me.ctlBtnImagesAntlerScore)
        Me.ctlImageInfo.Controls.Add(Me.ctlBtnImagesAge)
        Me.ctlImageInfo.Controls.Add(Me.ctlAge)
        Me.ctlImageInfo.Controls.Add(Me.ctlBtnImagesSex)
        Me.ctlImageInfo.Controls.Add(Me.ctlSex)
        Me.ctlImageInfo.Controls.Add(Me.Label7)
        Me.ctlImageInfo.Controls.Add(Me.Label6)
        Me.ctlImageInfo.Controls.Add(Me.Label4)
        Me.ctlImageInfo.Enabled = False
        Me.ctlImageInfo.Location = New System.Drawing.Point(8, 168)
        Me.ctlImageInfo.Name = "ctlImageInfo"
        Me.ctlImageInfo.Size = New System.Drawing.Size(776, 392)
        Me.ctlImageInfo.TabIndex = 2
        Me.ctlImageInfo.TabStop = False
        Me.ctlImageInfo.Text = "Enter Information about Images"
        '
        'ctlImageDisplay
        '
        Me.ctlImageDisplay.AllowDrop = True
        Me.ctlImageDisplay.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlImageDisplay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ctlImageDisplay.ColorFocus = System.Drawing.Color.WhiteSmoke
        Me.ctlImageDisplay.ColorTitleDefault = System.Drawing.Color.GhostWhite
        Me.ctlImageDisplay.ColorTitleFocus = System.Drawing.Color.Blue
        Me.ctlImageDisplay.FlagAllowDragDrop = False
        Me.ctlImageDisplay.FlagDisplayBestFit = False
        Me.ctlImageDisplay.FlagPerformBestFit = False
        Me.ctlImageDisplay.FontTitleDefault = Nothing
        Me.ctlImageDisplay.FontTitleFocus = Nothing
        Me.ctlImageDisplay.Location = New System.Drawing.Point(8, 16)
        Me.ctlImageDisplay.Name = "ctlImageDisplay"
        Me.ctlImageDisplay.Size = New System.Drawing.Size(452, 344)
        Me.ctlImageDisplay.TabIndex = 81
        Me.ctlImageDisplay.TabStop = False
        Me.ctlImageDisplay.Title = Nothing
        Me.ctlImageDisplay.ValueOriginal = Nothing
        '
        'ctlGotoImageNext
        '
        Me.ctlGotoImageNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlGotoImageNext.Location = New System.Drawing.Point(296, 364)
        Me.ctlGotoImageNext.Name = "ctlGotoImageNext"
        Me.ctlGotoImageNext.Size = New System.Drawing.Size(35, 20)
        Me.ctlGotoImageNext.TabIndex = 75
        Me.ctlGotoImageNext.TabStop = True
        Me.ctlGotoImageNext.Text = "Next"
        Me.ctlGotoImageNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlGotoImageLast
        '
        Me.ctlGotoImageLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlGotoImageLast.Location = New System.Drawing.Point(328, 364)
        Me.ctlGotoImageLast.Name = "ctlGotoImageLast"
        Me.ctlGotoImageLast.Size = New System.Drawing.Size(32, 20)
        Me.ctlGotoImageLast.TabIndex = 76
        Me.ctlGotoImageLast.TabStop = True
        Me.ctlGotoImageLast.Text = "Last"
        Me.ctlGotoImageLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlGotoImagePrevious
        '
        Me.ctlGotoImagePrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlGotoImagePrevious.Location = New System.Drawing.Point(240, 364)
        Me.ctlGotoImagePrevious.Name = "ctlGotoImagePrevious"
        Me.ctlGotoImagePrevious.Size = New System.Drawing.Size(56, 20)
        Me.ctlGotoImagePrevious.TabIndex = 74
        Me.ctlGotoImagePrevious.TabStop = True
        Me.ctlGotoImagePrevious.Text = "Previous"
        Me.ctlGotoImagePrevious.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlGotoImageFirst
        '
        Me.ctlGotoImageFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlGotoImageFirst.Location = New System.Drawing.Point(208, 364)
        Me.ctlGotoImageFirst.Name = "ctlGotoImageFirst"
        Me.ctlGotoImageFirst.Size = New System.Drawing.Size(34, 20)
        Me.ctlGotoImageFirst.TabIndex = 79
        Me.ctlGotoImageFirst.TabStop = True
        Me.ctlGotoImageFirst.Text = "First"
        Me.ctlGotoImageFirst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlImageIndicator
        '
        Me.ctlImageIndicator.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlImageIndicator.Location = New System.Drawing.Point(8, 364)
        Me.ctlImageIndicator.Name = "ctlImageIndicator"
        Me.ctlImageIndicator.Size = New System.Drawing.Size(120, 24)
        Me.ctlImageIndicator.TabIndex = 78
        Me.ctlImageIndicator.Text = "Image ### of ###"
        Me.ctlImageIndicator.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlTrackingNo
        '
        Me.ctlTrackingNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlTrackingNo.Location = New System.Drawing.Point(460, 16)
        Me.ctlTrackingNo.Name = "ctlTrackingNo"
        Me.ctlTrackingNo.Size = New System.Drawing.Size(312, 28)
        Me.ctlTrackingNo.TabIndex = 1
        '
        'ctlEnterDone
        '
        Me.ctlEnterDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEnterDone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlEnterDone.Location = New System.Drawing.Point(688, 196)
        Me.ctlEnterDone.Name = "ctlEnterDone"
        Me.ctlEnterDone.Size = New System.Drawing.Size(80, 24)
        Me.ctlEnterDone.TabIndex = 15
        Me.ctlEnterDone.Text = "Enter / &Done"
        Me.ctlEnterDone.ToolTip = "Save the Information entered and goto the next image"
        '
        'ctlEnterNew
        '
        Me.ctlEnterNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEnterNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlEnterNew.Location = New System.Drawing.Point(608, 196)
        Me.ctlEnterNew.Name = "ctlEnterNew"
        Me.ctlEnterNew.Size = New System.Drawing.Size(80, 24)
        Me.ctlEnterNew.TabIndex = 14
        Me.ctlEnterNew.Text = "Enter / &New"
        Me.ctlEnterNew.ToolTip = "Save the Information entered"
        '
        'ctlClose
        '
        Me.ctlClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ctlClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlClose.Location = New System.Drawing.Point(464, 196)
        Me.ctlClose.Name = "ctlClose"
        Me.ctlClose.Size = New System.Drawing.Size(80, 24)
        Me.ctlClose.TabIndex = 16
        Me.ctlClose.Text = "&Close"
        Me.ctlClose.ToolTip = "Close the form"
        '
        'ctlNumberObserved
        '
        Me.ctlNumberObserved.AllowAlpha = True
        Me.ctlNumberObserved.AllowDecimal = True
        Me.ctlNumberObserved.AllowNegative = False
        Me.ctlNumberObserved.AllowNumeric = True
        Me.ctlNumberObserved.AllowSpace = True
        Me.ctlNumberObserved.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlNumberObserved.Location = New System.Drawing.Point(664, 72)
        Me.ctlNumberObserved.MaxLength = 8
        Me.ctlNumberObserved.Name = "ctlNumberObserved"
        Me.ctlNumberObserved.Size = New System.Drawing.Size(72, 20)
        Me.ctlNumberObserved.TabIndex = 6
        Me.ctlNumberObserved.Text = ""
        Me.ctlNumberObserved.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlNumberObserved.ValueOriginal = Nothing
        '
        'ctlSaveImage
        '
        Me.ctlSaveImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlSaveImage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctlSaveImage.Checked = True
        Me.ctlSaveImage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ctlSaveImage.Location = New System.Drawing.Point(464, 156)
        Me.ctlSaveImage.Name = "ctlSaveImage"
        Me.ctlSaveImage.Size = New System.Drawing.Size(276, 24)
        Me.ctlSaveImage.TabIndex = 13
        Me.ctlSaveImage.Text = "Save Image with Information"
        '
        'ctlAntler_BooneCrokett
        '
        Me.ctlAntler_BooneCrokett.AllowAlpha = True
        Me.ctlAntler_BooneCrokett.AllowDecimal = True
        Me.ctlAntler_BooneCrokett.AllowNegative = False
        Me.ctlAntler_BooneCrokett.AllowNumeric = True
        Me.ctlAntler_BooneCrokett.AllowSpace = True
        Me.ctlAntler_BooneCrokett.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlAntler_BooneCrokett.Location = New System.Drawing.Point(664, 120)
        Me.ctlAntler_BooneCrokett.MaxLength = 8
        Me.ctlAntler_BooneCrokett.Name = "ctlAntler_BooneCrokett"
        Me.ctlAntler_BooneCrokett.Size = New System.Drawing.Size(72, 20)
        Me.ctlAntler_BooneCrokett.TabIndex = 11
        Me.ctlAntler_BooneCrokett.Text = ""
        Me.ctlAntler_BooneCrokett.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlAntler_BooneCrokett.ValueOriginal = Nothing
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Location = New System.Drawing.Point(464, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 24)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Antler Score:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlBtnImagesAntlerScore
        '
        Me.ctlBtnImagesAntlerScore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBtnImagesAntlerScore.Image = CType(resources.GetObject("ctlBtnImagesAntlerScore.Image"), System.Drawing.Image)
        Me.ctlBtnImagesAntlerScore.Location = New System.Drawing.Point(744, 120)
        Me.ctlBtnImagesAntlerScore.Name = "ctlBtnImagesAntlerScore"
        Me.ctlBtnImagesAntlerScore.Size = New System.Drawing.Size(21, 21)
        Me.ctlBtnImagesAntlerScore.TabIndex = 12
        Me.ctlBtnImagesAntlerScore.ToolTip = "Display a selection of images for the antler class of the deer."
        '
        'ctlBtnImagesAge
        '
        Me.ctlBtnImagesAge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBtnImagesAge.Image = CType(resources.GetObject("ctlBtnImagesAge.Image"), System.Drawing.Image)
        Me.ctlBtnImagesAge.Location = New System.Drawing.Point(744, 96)
        Me.ctlBtnImagesAge.Name = "ctlBtnImagesAge"
        Me.ctlBtnImagesAge.Size = New System.Drawing.Size(21, 21)
        Me.ctlBtnImagesAge.TabIndex = 9
        Me.ctlBtnImagesAge.ToolTip = "Display a selection of images for the age of the deer."
        '
        'ctlAge
        '
        Me.ctlAge.AllowAlpha = False
        Me.ctlAge.AllowDecimal = True
        Me.ctlAge.AllowNumeric = True
        Me.ctlAge.AllowSpace = False
        Me.ctlAge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlAge.AutoComplete = True
        Me.ctlAge.DrawMode = Global.System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ctlAge.Items.AddRange(New Object() {"", "0.5", "1.0", "1.5", "2.0", "2.5", "3.0", "3.5", "4.0", "4.5", "5.0", "5.5", "6.0", "6.5", "7.0", "7.5", "8.0", "8.5", "9.0", "9.5", "10.0", "10.5", "11.0", "11.5", "12.0"})
        Me.ctlAge.LimitToList = True
        Me.ctlAge.Location = New System.Drawing.Point(664, 96)
        Me.ctlAge.Name = "ctlAge"
        Me.ctlAge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlAge.Size = New System.Drawing.Size(72, 21)
        Me.ctlAge.TabIndex = 8
        Me.ctlAge.ValueOriginal = Nothing
        '
        'ctlBtnImagesSex
        '
        Me.ctlBtnImagesSex.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBtnImagesSex.Image = CType(resources.GetObject("ctlBtnImagesSex.Image"), System.Drawing.Image)
        Me.ctlBtnImagesSex.Location = New System.Drawing.Point(744, 48)
        Me.ctlBtnImagesSex.Name = "ctlBtnImagesSex"
        Me.ctlBtnImagesSex.Size = New System.Drawing.Size(21, 21)
        Me.ctlBtnImagesSex.TabIndex = 4
        Me.ctlBtnImagesSex.ToolTip = "Display a selection of images for the gender of the deer."
        '
        'ctlSex
        '
        Me.ctlSex.AllowAlpha = True
        Me.ctlSex.AllowDecimal = False
        Me.ctlSex.AllowNumeric = False
        Me.ctlSex.AllowSpace = False
        Me.ctlSex.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlSex.AutoComplete = True
        Me.ctlSex.DrawMode = Global.System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ctlSex.LimitToList = True
        Me.ctlSex.Location = New System.Drawing.Point(632, 48)
        Me.ctlSex.Name = "ctlSex"
        Me.ctlSex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlSex.Size = New System.Drawing.Size(104, 21)
        Me.ctlSex.TabIndex = 3
        Me.ctlSex.ValueOriginal = Nothing
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(464, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 24)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Estimated Age:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(464, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 24)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Number Observed:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(464, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 24)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Sex:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tracking Number:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 24)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Tracking Number:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 0
        '
        'dlgImageBulkLoader
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.ctlImageInfo)
        Me.Controls.Add(Me.ctlPropertyInfo)
        Me.Controls.Add(Me.ctlImageDirInfo)
        Me.Name = "dlgImageBulkLoader"
        Me.Text = "Image Quick Loader - Deer Observations"
        Me.ctlImageDirInfo.ResumeLayout(False)
        Me.ctlPropertyInfo.ResumeLayout(False)
        Me.ctlImageInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
