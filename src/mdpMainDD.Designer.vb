<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdpMainDD
	Inherits BS_CTRL_Base.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not(components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents ctlBinder As System.Windows.Forms.PictureBox
    Friend WithEvents ctlPageNext As BS_CTRL_Base.Button
    Friend WithEvents ctlPagePrev As BS_CTRL_Base.Button
    Friend WithEvents ctlLabel1 As BS_CTRL_Base.Label
    Friend WithEvents ctlLabel2 As BS_CTRL_Base.Label
    Public WithEvents ctlBTN_Print As BS_CTRL_Base.Button
    Friend WithEvents ctlDone As BS_CTRL_Base.Button
    Friend WithEvents ctlBTN_Search As BS_CTRL_Base.Button
    Friend WithEvents ctlBTN_LoadImages As BS_CTRL_Base.Button
    Public WithEvents ctlBTN_Info As BS_CTRL_Base.Button
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(mdpMainDD))
        Me.ctlBinder = New System.Windows.Forms.PictureBox()
        Me.ctlPageNext = New BS_CTRL_Base.Button(Me.components)
        Me.ctlPagePrev = New BS_CTRL_Base.Button(Me.components)
        Me.ctlLabel1 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlLabel2 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlBTN_Print = New BS_CTRL_Base.Button(Me.components)
        Me.ctlDone = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_Search = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_LoadImages = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_Info = New BS_CTRL_Base.Button(Me.components)
        Me.SuspendLayout()
        '
        'ctlBinder
        '
        Me.ctlBinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ctlBinder.Image = CType(resources.GetObject("ctlBinder.Image"), System.Drawing.Image)
        Me.ctlBinder.Location = New System.Drawing.Point(352, 20)
        Me.ctlBinder.Name = "ctlBinder"
        Me.ctlBinder.Size = New System.Drawing.Size(87, 416)
        Me.ctlBinder.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ctlBinder.TabIndex = 0
        Me.ctlBinder.TabStop = False
        '
        'ctlPageNext
        '
        Me.ctlPageNext.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlPageNext.Location = New System.Drawing.Point(400, 576)
        Me.ctlPageNext.Name = "ctlPageNext"
        Me.ctlPageNext.Size = New System.Drawing.Size(96, 21)
        Me.ctlPageNext.TabIndex = 0
        Me.ctlPageNext.Text = "Next Page"
        Me.ctlPageNext.ToolTip = "Goto the next page in the photo album"
        '
        'ctlPagePrev
        '
        Me.ctlPagePrev.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlPagePrev.Location = New System.Drawing.Point(303, 576)
        Me.ctlPagePrev.Name = "ctlPagePrev"
        Me.ctlPagePrev.Size = New System.Drawing.Size(96, 21)
        Me.ctlPagePrev.TabIndex = 3
        Me.ctlPagePrev.Text = "Previous Page"
        Me.ctlPagePrev.ToolTip = "Goto the previous page in the photo album"
        '
        'ctlLabel1
        '
        Me.ctlLabel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlLabel1.Location = New System.Drawing.Point(128, 576)
        Me.ctlLabel1.Name = "ctlLabel1"
        Me.ctlLabel1.Size = New System.Drawing.Size(104, 24)
        Me.ctlLabel1.TabIndex = 5
        Me.ctlLabel1.Text = "Page ### of ###"
        Me.ctlLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlLabel2
        '
        Me.ctlLabel2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlLabel2.Location = New System.Drawing.Point(592, 576)
        Me.ctlLabel2.Name = "ctlLabel2"
        Me.ctlLabel2.Size = New System.Drawing.Size(104, 24)
        Me.ctlLabel2.TabIndex = 6
        Me.ctlLabel2.Text = "Page ### of ###"
        Me.ctlLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlBTN_Print
        '
        Me.ctlBTN_Print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Print.ColorTransparent = System.Drawing.Color.White
        Me.ctlBTN_Print.Image = CType(resources.GetObject("ctlBTN_Print.Image"), System.Drawing.Image)
        Me.ctlBTN_Print.Location = New System.Drawing.Point(8, 576)
        Me.ctlBTN_Print.Name = "ctlBTN_Print"
        Me.ctlBTN_Print.Size = New System.Drawing.Size(22, 22)
        Me.ctlBTN_Print.TabIndex = 2
        Me.ctlBTN_Print.ToolTip = "Print all of the images in the photo album."
        '
        'ctlDone
        '
        Me.ctlDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDone.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.ctlDone.Location = New System.Drawing.Point(696, 576)
        Me.ctlDone.Name = "ctlDone"
        Me.ctlDone.Size = New System.Drawing.Size(88, 21)
        Me.ctlDone.TabIndex = 1
        Me.ctlDone.Text = "Done"
        Me.ctlDone.ToolTip = "Close the Photo Album"
        '
        'ctlBTN_Search
        '
        Me.ctlBTN_Search.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlBTN_Search.BackColor = System.Drawing.Color.Wheat
        Me.ctlBTN_Search.Image = CType(resources.GetObject("ctlBTN_Search.Image"), System.Drawing.Image)
        Me.ctlBTN_Search.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ctlBTN_Search.Location = New System.Drawing.Point(354, 516)
        Me.ctlBTN_Search.Name = "ctlBTN_Search"
        Me.ctlBTN_Search.Size = New System.Drawing.Size(84, 56)
        Me.ctlBTN_Search.TabIndex = 38
        Me.ctlBTN_Search.Text = "Search for Images"
        Me.ctlBTN_Search.ToolTip = "Open a form that will search the photo album for images"
        '
        'ctlBTN_LoadImages
        '
        Me.ctlBTN_LoadImages.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlBTN_LoadImages.BackColor = System.Drawing.Color.Wheat
        Me.ctlBTN_LoadImages.Image = CType(resources.GetObject("ctlBTN_LoadImages.Image"), System.Drawing.Image)
        Me.ctlBTN_LoadImages.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ctlBTN_LoadImages.Location = New System.Drawing.Point(354, 444)
        Me.ctlBTN_LoadImages.Name = "ctlBTN_LoadImages"
        Me.ctlBTN_LoadImages.Size = New System.Drawing.Size(84, 68)
        Me.ctlBTN_LoadImages.TabIndex = 39
        Me.ctlBTN_LoadImages.Text = "Load Images from Camera or Folder"
        Me.ctlBTN_LoadImages.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ctlBTN_LoadImages.ToolTip = "Open a form to enter new images into the photo album"
        '
        'ctlBTN_Info
        '
        Me.ctlBTN_Info.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Info.ColorTransparent = System.Drawing.Color.White
        Me.ctlBTN_Info.Image = CType(resources.GetObject("ctlBTN_Info.Image"), System.Drawing.Image)
        Me.ctlBTN_Info.Location = New System.Drawing.Point(768, 4)
        Me.ctlBTN_Info.Name = "ctlBTN_Info"
        Me.ctlBTN_Info.Size = New System.Drawing.Size(22, 22)
        Me.ctlBTN_Info.TabIndex = 40
        Me.ctlBTN_Info.ToolTip = "Open a form that contains information about the program"
        '
        'mdpMainDD
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Wheat
        Me.ClientSize = New System.Drawing.Size(792, 606)
        Me.Controls.Add(Me.ctlBTN_Info)
        Me.Controls.Add(Me.ctlBTN_LoadImages)
        Me.Controls.Add(Me.ctlBTN_Search)
        Me.Controls.Add(Me.ctlDone)
        Me.Controls.Add(Me.ctlBTN_Print)
        Me.Controls.Add(Me.ctlLabel2)
        Me.Controls.Add(Me.ctlLabel1)
        Me.Controls.Add(Me.ctlPagePrev)
        Me.Controls.Add(Me.ctlPageNext)
        Me.Controls.Add(Me.ctlBinder)
        Me.Name = "mdpMainDD"
        Me.Text = "Deer Diary"
        Me.ResumeLayout(False)

    End Sub

End Class
