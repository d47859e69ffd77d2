<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgInfoBookScarpSearch_DD
    Inherits BS_CTRL_Base.FormMDIChild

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
    Friend WithEvents ctlWLS_Sex As BS_CTRL_Base.ComboBox
    Friend WithEvents Label10 As BS_CTRL_Base.Label
    Friend WithEvents Label11 As BS_CTRL_Base.Label
    Friend WithEvents ctlWLS_EstimatedAge As BS_CTRL_Base.TextBox
    Friend WithEvents Label15 As BS_CTRL_Base.Label
    Friend WithEvents Label4 As BS_CTRL_Base.Label
    Friend WithEvents Label6 As BS_CTRL_Base.Label
    Friend WithEvents ctlWLS_AntlerScore_Min As BS_CTRL_Base.TextBox
    Friend WithEvents ctlWLS_AntlerScore_Max As BS_CTRL_Base.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlCancel = New BS_CTRL_Base.Button(Me.components)
        Me.ctlOK = New BS_CTRL_Base.Button(Me.components)
        Me.ctlWLS_Sex = New BS_CTRL_Base.ComboBox(Me.components)
        Me.Label10 = New BS_CTRL_Base.Label(Me.components)
        Me.Label11 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlWLS_EstimatedAge = New BS_CTRL_Base.TextBox(Me.components)
        Me.Label15 = New BS_CTRL_Base.Label(Me.components)
        Me.Label4 = New BS_CTRL_Base.Label(Me.components)
        Me.Label6 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlWLS_AntlerScore_Min = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlWLS_AntlerScore_Max = New BS_CTRL_Base.TextBox(Me.components)
        Me.SuspendLayout()
        '
        'ctlCancel
        '
        Me.ctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ctlCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlCancel.Location = New System.Drawing.Point(224, 120)
        Me.ctlCancel.Name = "ctlCancel"
        Me.ctlCancel.Size = New System.Drawing.Size(80, 24)
        Me.ctlCancel.TabIndex = 8
        Me.ctlCancel.Text = "&Cancel"
        Me.ctlCancel.ToolTip = "Close the form and don't search"
        '
        'ctlOK
        '
        Me.ctlOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlOK.Location = New System.Drawing.Point(144, 120)
        Me.ctlOK.Name = "ctlOK"
        Me.ctlOK.Size = New System.Drawing.Size(80, 24)
        Me.ctlOK.TabIndex = 7
        Me.ctlOK.Text = "&Ok"
        Me.ctlOK.ToolTip = "Find the images that match the information entered"
        '
        'ctlWLS_Sex
        '
        Me.ctlWLS_Sex.AllowAlpha = True
        Me.ctlWLS_Sex.AllowDecimal = False
        Me.ctlWLS_Sex.AllowNumeric = False
        Me.ctlWLS_Sex.AllowSpace = False
        Me.ctlWLS_Sex.AutoComplete = True
        Me.ctlWLS_Sex.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ctlWLS_Sex.Items.AddRange(New Object() {"", "Female", "Male"})
        Me.ctlWLS_Sex.LimitToList = True
        Me.ctlWLS_Sex.Location = New System.Drawing.Point(216, 8)
        Me.ctlWLS_Sex.Name = "ctlWLS_Sex"
        Me.ctlWLS_Sex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlWLS_Sex.Size = New System.Drawing.Size(83, 21)
        Me.ctlWLS_Sex.TabIndex = 110
        Me.ctlWLS_Sex.ValueOriginal = Nothing
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(280, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 24)
        Me.Label10.TabIndex = 113
        Me.Label10.Text = "yrs."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 24)
        Me.Label11.TabIndex = 109
        Me.Label11.Text = "Gender:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlWLS_EstimatedAge
        '
        Me.ctlWLS_EstimatedAge.AllowAlpha = False
        Me.ctlWLS_EstimatedAge.AllowDecimal = True
        Me.ctlWLS_EstimatedAge.AllowNegative = False
        Me.ctlWLS_EstimatedAge.AllowNumeric = True
        Me.ctlWLS_EstimatedAge.AllowSpace = False
        Me.ctlWLS_EstimatedAge.Location = New System.Drawing.Point(216, 32)
        Me.ctlWLS_EstimatedAge.MaxLength = 5
        Me.ctlWLS_EstimatedAge.Name = "ctlWLS_EstimatedAge"
        Me.ctlWLS_EstimatedAge.Size = New System.Drawing.Size(64, 20)
        Me.ctlWLS_EstimatedAge.TabIndex = 112
        Me.ctlWLS_EstimatedAge.Text = ""
        Me.ctlWLS_EstimatedAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlWLS_EstimatedAge.ValueOriginal = Nothing
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(112, 24)
        Me.Label15.TabIndex = 111
        Me.Label15.Text = "Age:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(32, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 24)
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "Antler Score (Min)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(32, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 24)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Antler Score (Max)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlWLS_AntlerScore_Min
        '
        Me.ctlWLS_AntlerScore_Min.AllowAlpha = False
        Me.ctlWLS_AntlerScore_Min.AllowDecimal = False
        Me.ctlWLS_AntlerScore_Min.AllowNegative = False
        Me.ctlWLS_AntlerScore_Min.AllowNumeric = True
        Me.ctlWLS_AntlerScore_Min.AllowSpace = False
        Me.ctlWLS_AntlerScore_Min.Location = New System.Drawing.Point(216, 64)
        Me.ctlWLS_AntlerScore_Min.MaxLength = 3
        Me.ctlWLS_AntlerScore_Min.Name = "ctlWLS_AntlerScore_Min"
        Me.ctlWLS_AntlerScore_Min.Size = New System.Drawing.Size(64, 20)
        Me.ctlWLS_AntlerScore_Min.TabIndex = 118
        Me.ctlWLS_AntlerScore_Min.Text = ""
        Me.ctlWLS_AntlerScore_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlWLS_AntlerScore_Min.ValueOriginal = Nothing
        '
        'ctlWLS_AntlerScore_Max
        '
        Me.ctlWLS_AntlerScore_Max.AllowAlpha = False
        Me.ctlWLS_AntlerScore_Max.AllowDecimal = False
        Me.ctlWLS_AntlerScore_Max.AllowNegative = False
        Me.ctlWLS_AntlerScore_Max.AllowNumeric = True
        Me.ctlWLS_AntlerScore_Max.AllowSpace = False
        Me.ctlWLS_AntlerScore_Max.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlWLS_AntlerScore_Max.Location = New System.Drawing.Point(216, 88)
        Me.ctlWLS_AntlerScore_Max.MaxLength = 3
        Me.ctlWLS_AntlerScore_Max.Name = "ctlWLS_AntlerScore_Max"
        Me.ctlWLS_AntlerScore_Max.Size = New System.Drawing.Size(64, 20)
        Me.ctlWLS_AntlerScore_Max.TabIndex = 120
        Me.ctlWLS_AntlerScore_Max.Text = ""
        Me.ctlWLS_AntlerScore_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlWLS_AntlerScore_Max.ValueOriginal = Nothing
        '
        'dlgInfoBookScarpSearch_DD
        '
        Me.AcceptButton = Me.ctlOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.CancelButton = Me.ctlCancel
        Me.ClientSize = New System.Drawing.Size(322, 152)
        Me.Controls.Add(Me.ctlWLS_AntlerScore_Max)
        Me.Controls.Add(Me.ctlWLS_AntlerScore_Min)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ctlWLS_Sex)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ctlWLS_EstimatedAge)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ctlCancel)
        Me.Controls.Add(Me.ctlOK)
        Me.Controls.Add(Me.Label10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimumSize = New System.Drawing.Size(328, 176)
        Me.Name = "dlgInfoBookScarpSearch_DD"
        Me.Text = "Images to Search  for ..."
        Me.ResumeLayout(False)

    End Sub
End Class
