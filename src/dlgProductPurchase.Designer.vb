<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgProductPurchase
    Inherits BS_CTRL_Base.Form

#Region "Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlBTN_Cancel As BS_CTRL_Base.Button
    Friend WithEvents ctlBTN_Purchase As BS_CTRL_Base.Button
    Protected WithEvents Label8 As BS_CTRL_Base.Label
    Friend WithEvents ctlGroup_ProductCode As BS_CTRL_Base.GroupBox
    Protected WithEvents Label6 As BS_CTRL_Base.Label
    Protected WithEvents Label4 As BS_CTRL_Base.Label
    Protected WithEvents Label3 As BS_CTRL_Base.Label
    Protected WithEvents Label1 As BS_CTRL_Base.Label
    Protected WithEvents ctlProdoctCode_6 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_5 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_4 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_3 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_2 As BS_CTRL_Base.TextBox
    Protected WithEvents Label2 As BS_CTRL_Base.Label
    Protected WithEvents ctlProdoctCode_1 As BS_CTRL_Base.TextBox
    Protected WithEvents Label5 As BS_CTRL_Base.Label
    Friend WithEvents ctlBTN_Ok As BS_CTRL_Base.Button
    Protected WithEvents Label9 As BS_CTRL_Base.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As BS_CTRL_Base.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlBTN_Cancel = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_Purchase = New BS_CTRL_Base.Button(Me.components)
        Me.Label8 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlGroup_ProductCode = New BS_CTRL_Base.GroupBox(Me.components)
        Me.Label6 = New BS_CTRL_Base.Label(Me.components)
        Me.Label4 = New BS_CTRL_Base.Label(Me.components)
        Me.Label3 = New BS_CTRL_Base.Label(Me.components)
        Me.Label1 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlProdoctCode_6 = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlProdoctCode_5 = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlProdoctCode_4 = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlProdoctCode_3 = New BS_CTRL_Base.TextBox(Me.components)
        Me.ctlProdoctCode_2 = New BS_CTRL_Base.TextBox(Me.components)
        Me.Label2 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlProdoctCode_1 = New BS_CTRL_Base.TextBox(Me.components)
        Me.Label5 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlBTN_Ok = New BS_CTRL_Base.Button(Me.components)
        Me.Label7 = New BS_CTRL_Base.Label(Me.components)
        Me.Label9 = New BS_CTRL_Base.Label(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.ctlGroup_ProductCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlBTN_Cancel
        '
        Me.ctlBTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Cancel.ColorDefault = System.Drawing.SystemColors.ControlText
        Me.ctlBTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ctlBTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBTN_Cancel.Location = New System.Drawing.Point(8, 296)
        Me.ctlBTN_Cancel.Name = "ctlBTN_Cancel"
        Me.ctlBTN_Cancel.Size = New System.Drawing.Size(112, 32)
        Me.ctlBTN_Cancel.TabIndex = 143
        Me.ctlBTN_Cancel.TabStop = False
        Me.ctlBTN_Cancel.Text = "Cancel"
        '
        'ctlBTN_Purchase
        '
        Me.ctlBTN_Purchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Purchase.BackColor = System.Drawing.Color.MediumAquamarine
        Me.ctlBTN_Purchase.ColorDefault = System.Drawing.SystemColors.ControlText
        Me.ctlBTN_Purchase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBTN_Purchase.Location = New System.Drawing.Point(352, 128)
        Me.ctlBTN_Purchase.Name = "ctlBTN_Purchase"
        Me.ctlBTN_Purchase.Size = New System.Drawing.Size(112, 32)
        Me.ctlBTN_Purchase.TabIndex = 140
        Me.ctlBTN_Purchase.Text = "&Purchase"
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Location = New System.Drawing.Point(8, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(768, 32)
        Me.Label8.TabIndex = 145
        Me.Label8.Text = "To purchase click on the purchase  button, which will take you to the RenroVex we" & _
            "bsite online shop."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlGroup_ProductCode
        '
        Me.ctlGroup_ProductCode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlGroup_ProductCode.Controls.Add(Me.Label6)
        Me.ctlGroup_ProductCode.Controls.Add(Me.Label4)
        Me.ctlGroup_ProductCode.Controls.Add(Me.Label3)
        Me.ctlGroup_ProductCode.Controls.Add(Me.Label1)
        Me.ctlGroup_ProductCode.Controls.Add(Me.ctlProdoctCode_6)
        Me.ctlGroup_ProductCode.Controls.Add(Me.ctlProdoctCode_5)
        Me.ctlGroup_ProductCode.Controls.Add(Me.ctlProdoctCode_4)
        Me.ctlGroup_ProductCode.Controls.Add(Me.ctlProdoctCode_3)
        Me.ctlGroup_ProductCode.Controls.Add(Me.ctlProdoctCode_2)
        Me.ctlGroup_ProductCode.Controls.Add(Me.Label2)
        Me.ctlGroup_ProductCode.Controls.Add(Me.ctlProdoctCode_1)
        Me.ctlGroup_ProductCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlGroup_ProductCode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlGroup_ProductCode.Location = New System.Drawing.Point(80, 224)
        Me.ctlGroup_ProductCode.Name = "ctlGroup_ProductCode"
        Me.ctlGroup_ProductCode.Size = New System.Drawing.Size(608, 64)
        Me.ctlGroup_ProductCode.TabIndex = 137
        Me.ctlGroup_ProductCode.TabStop = False
        Me.ctlGroup_ProductCode.Text = "Product Activation Code:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(488, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 24)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(384, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 24)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "-"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(296, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 24)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "-"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(208, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 24)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "-"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlProdoctCode_6
        '
        Me.ctlProdoctCode_6.AllowAlpha = True
        Me.ctlProdoctCode_6.AllowDecimal = True
        Me.ctlProdoctCode_6.AllowNegative = False
        Me.ctlProdoctCode_6.AllowNumeric = True
        Me.ctlProdoctCode_6.AllowSpace = True
        Me.ctlProdoctCode_6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctlProdoctCode_6.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProdoctCode_6.Location = New System.Drawing.Point(512, 24)
        Me.ctlProdoctCode_6.MaxLength = 6
        Me.ctlProdoctCode_6.Name = "ctlProdoctCode_6"
        Me.ctlProdoctCode_6.Size = New System.Drawing.Size(72, 29)
        Me.ctlProdoctCode_6.TabIndex = 5
        Me.ctlProdoctCode_6.Text = ""
        Me.ctlProdoctCode_6.ValueOriginal = Nothing
        '
        'ctlProdoctCode_5
        '
        Me.ctlProdoctCode_5.AllowAlpha = True
        Me.ctlProdoctCode_5.AllowDecimal = True
        Me.ctlProdoctCode_5.AllowNegative = False
        Me.ctlProdoctCode_5.AllowNumeric = True
        Me.ctlProdoctCode_5.AllowSpace = True
        Me.ctlProdoctCode_5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctlProdoctCode_5.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProdoctCode_5.Location = New System.Drawing.Point(408, 24)
        Me.ctlProdoctCode_5.MaxLength = 6
        Me.ctlProdoctCode_5.Name = "ctlProdoctCode_5"
        Me.ctlProdoctCode_5.Size = New System.Drawing.Size(72, 29)
        Me.ctlProdoctCode_5.TabIndex = 4
        Me.ctlProdoctCode_5.Text = ""
        Me.ctlProdoctCode_5.ValueOriginal = Nothing
        '
        'ctlProdoctCode_4
        '
        Me.ctlProdoctCode_4.AllowAlpha = True
        Me.ctlProdoctCode_4.AllowDecimal = True
        Me.ctlProdoctCode_4.AllowNegative = False
        Me.ctlProdoctCode_4.AllowNumeric = True
        Me.ctlProdoctCode_4.AllowSpace = True
        Me.ctlProdoctCode_4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctlProdoctCode_4.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProdoctCode_4.Location = New System.Drawing.Point(320, 24)
        Me.ctlProdoctCode_4.MaxLength = 4
        Me.ctlProdoctCode_4.Name = "ctlProdoctCode_4"
        Me.ctlProdoctCode_4.Size = New System.Drawing.Size(56, 29)
        Me.ctlProdoctCode_4.TabIndex = 3
        Me.ctlProdoctCode_4.Text = ""
        Me.ctlProdoctCode_4.ValueOriginal = Nothing
        '
        'ctlProdoctCode_3
        '
        Me.ctlProdoctCode_3.AllowAlpha = True
        Me.ctlProdoctCode_3.AllowDecimal = True
        Me.ctlProdoctCode_3.AllowNegative = False
        Me.ctlProdoctCode_3.AllowNumeric = True
        Me.ctlProdoctCode_3.AllowSpace = True
        Me.ctlProdoctCode_3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctlProdoctCode_3.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProdoctCode_3.Location = New System.Drawing.Point(232, 24)
        Me.ctlProdoctCode_3.MaxLength = 4
        Me.ctlProdoctCode_3.Name = "ctlProdoctCode_3"
        Me.ctlProdoctCode_3.Size = New System.Drawing.Size(56, 29)
        Me.ctlProdoctCode_3.TabIndex = 2
        Me.ctlProdoctCode_3.Text = ""
        Me.ctlProdoctCode_3.ValueOriginal = Nothing
        '
        'ctlProdoctCode_2
        '
        Me.ctlProdoctCode_2.AllowAlpha = True
        Me.ctlProdoctCode_2.AllowDecimal = True
        Me.ctlProdoctCode_2.AllowNegative = False
        Me.ctlProdoctCode_2.AllowNumeric = True
        Me.ctlProdoctCode_2.AllowSpace = True
        Me.ctlProdoctCode_2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctlProdoctCode_2.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProdoctCode_2.Location = New System.Drawing.Point(144, 24)
        Me.ctlProdoctCode_2.MaxLength = 4
        Me.ctlProdoctCode_2.Name = "ctlProdoctCode_2"
        Me.ctlProdoctCode_2.Size = New System.Drawing.Size(56, 29)
        Me.ctlProdoctCode_2.TabIndex = 1
        Me.ctlProdoctCode_2.Text = ""
        Me.ctlProdoctCode_2.ValueOriginal = Nothing
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(120, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 24)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "-"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlProdoctCode_1
        '
        Me.ctlProdoctCode_1.AllowAlpha = True
        Me.ctlProdoctCode_1.AllowDecimal = True
        Me.ctlProdoctCode_1.AllowNegative = False
        Me.ctlProdoctCode_1.AllowNumeric = True
        Me.ctlProdoctCode_1.AllowSpace = True
        Me.ctlProdoctCode_1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctlProdoctCode_1.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlProdoctCode_1.Location = New System.Drawing.Point(16, 24)
        Me.ctlProdoctCode_1.MaxLength = 8
        Me.ctlProdoctCode_1.Name = "ctlProdoctCode_1"
        Me.ctlProdoctCode_1.Size = New System.Drawing.Size(96, 29)
        Me.ctlProdoctCode_1.TabIndex = 0
        Me.ctlProdoctCode_1.Text = ""
        Me.ctlProdoctCode_1.ValueOriginal = Nothing
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(0, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(776, 32)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "In order to continue using this RenroVex product you will need to purchase the sof" & _
            "tware."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlBTN_Ok
        '
        Me.ctlBTN_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Ok.BackColor = System.Drawing.SystemColors.Control
        Me.ctlBTN_Ok.ColorDefault = System.Drawing.SystemColors.ControlText
        Me.ctlBTN_Ok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBTN_Ok.Location = New System.Drawing.Point(664, 296)
        Me.ctlBTN_Ok.Name = "ctlBTN_Ok"
        Me.ctlBTN_Ok.Size = New System.Drawing.Size(112, 32)
        Me.ctlBTN_Ok.TabIndex = 146
        Me.ctlBTN_Ok.Text = "&Activate"
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(8, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(768, 32)
        Me.Label7.TabIndex = 147
        Me.Label7.Text = "If you have already purchased the RenroVex program and you have a product code ent" & _
            "er it below."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label9.Location = New System.Drawing.Point(8, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(768, 32)
        Me.Label9.TabIndex = 148
        Me.Label9.Text = "NOTE:  You only need to purcase the product code (lincese key) for faster activat" & _
            "ion."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label10.Location = New System.Drawing.Point(-8, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(800, 16)
        Me.Label10.TabIndex = 149
        '
        'dlgProductPurchase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(784, 342)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ctlBTN_Ok)
        Me.Controls.Add(Me.ctlBTN_Cancel)
        Me.Controls.Add(Me.ctlBTN_Purchase)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ctlGroup_ProductCode)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Name = "dlgProductPurchase"
        Me.ShowInTaskbar = True
        Me.Text = "RenroVex Technologies Product Purchase"
        Me.ctlGroup_ProductCode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
