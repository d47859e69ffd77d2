Partial Class mdpMain
	Inherits BS_CTRL_Base.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents ctlIL_Formatting As System.Windows.Forms.ImageList
	Friend WithEvents ctlIL_InternetExplorer As System.Windows.Forms.ImageList
	Friend WithEvents ctlIL_Standard As System.Windows.Forms.ImageList
	Friend WithEvents ctlTimer_ShowPanel As System.Windows.Forms.Timer
	Friend WithEvents ctlStatusBar As System.Windows.Forms.StatusBar
	Friend WithEvents ctlStatusBarPanel_Left As System.Windows.Forms.StatusBarPanel
	Friend WithEvents ctlMdiClientController As BS_CTRL_Custom_CS.MdiClientController
	Friend WithEvents ctlCheckForUpdate As System.Windows.Forms.Timer

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents ctlMainMenu As System.Windows.Forms.MainMenu
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(mdpMain))
		Me.ctlIL_Formatting = New System.Windows.Forms.ImageList(Me.components)
		Me.ctlIL_Standard = New System.Windows.Forms.ImageList(Me.components)
		Me.ctlIL_InternetExplorer = New System.Windows.Forms.ImageList(Me.components)
		Me.ctlTimer_ShowPanel = New System.Windows.Forms.Timer(Me.components)
		Me.ctlStatusBar = New System.Windows.Forms.StatusBar
		Me.ctlStatusBarPanel_Left = New System.Windows.Forms.StatusBarPanel
		Me.ctlMdiClientController = New BS_CTRL_Custom_CS.MdiClientController
		Me.ctlCheckForUpdate = New System.Windows.Forms.Timer(Me.components)
		Me.ctlMainMenu = New System.Windows.Forms.MainMenu
		CType(Me.ctlStatusBarPanel_Left, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ctlIL_Formatting
		'
		Me.ctlIL_Formatting.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
		Me.ctlIL_Formatting.ImageSize = New System.Drawing.Size(16, 16)
		Me.ctlIL_Formatting.ImageStream = CType(resources.GetObject("ctlIL_Formatting.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlIL_Formatting.TransparentColor = System.Drawing.Color.Transparent
		'
		'ctlIL_Standard
		'
		Me.ctlIL_Standard.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.ctlIL_Standard.ImageSize = New System.Drawing.Size(16, 16)
		Me.ctlIL_Standard.ImageStream = CType(resources.GetObject("ctlIL_Standard.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlIL_Standard.TransparentColor = System.Drawing.Color.Silver
		'
		'ctlIL_InternetExplorer
		'
		Me.ctlIL_InternetExplorer.ImageSize = New System.Drawing.Size(16, 16)
		Me.ctlIL_InternetExplorer.ImageStream = CType(resources.GetObject("ctlIL_InternetExplorer.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlIL_InternetExplorer.TransparentColor = System.Drawing.Color.Transparent
		'
		'ctlTimer_ShowPanel
		'
		Me.ctlTimer_ShowPanel.Interval = 5000
		'
		'ctlStatusBar
		'
		Me.ctlStatusBar.Location = New System.Drawing.Point(0, 498)
		Me.ctlStatusBar.Name = "ctlStatusBar"
		Me.ctlStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.ctlStatusBarPanel_Left})
		Me.ctlStatusBar.ShowPanels = True
		Me.ctlStatusBar.Size = New System.Drawing.Size(752, 20)
		Me.ctlStatusBar.TabIndex = 39
		'
		'ctlStatusBarPanel_Left
		'
		Me.ctlStatusBarPanel_Left.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
		Me.ctlStatusBarPanel_Left.Width = 736
		'
		'ctlMdiClientController
		'
		Me.ctlMdiClientController.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.ctlMdiClientController.Image = CType(resources.GetObject("ctlMdiClientController.Image"), System.Drawing.Image)
		Me.ctlMdiClientController.ParentForm = Me
		Me.ctlMdiClientController.StretchImage = True
		'
		'ctlCheckForUpdate
		'
		Me.ctlCheckForUpdate.Enabled = True
		Me.ctlCheckForUpdate.Interval = 10000
		'
		'mdpMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(752, 518)
		Me.Controls.Add(Me.ctlStatusBar)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.KeyPreview = True
		Me.Menu = Me.ctlMainMenu
		Me.Name = "mdpMain"
		Me.ShowInTaskbar = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "RenroVex Technologies - Journal"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(Me.ctlStatusBarPanel_Left, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
