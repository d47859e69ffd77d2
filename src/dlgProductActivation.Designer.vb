Option Strict Off
Option Explicit On

Partial Class dlgProductActivation

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Protected WithEvents Label2 As BS_CTRL_Base.Label
    Protected WithEvents Label5 As BS_CTRL_Base.Label
    Protected WithEvents ctlProdoctCode_1 As BS_CTRL_Base.TextBox
    Friend WithEvents ctlGroup_ProductCode As BS_CTRL_Base.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As BS_CTRL_Base.Label
    Protected WithEvents Label1 As BS_CTRL_Base.Label
    Protected WithEvents Label3 As BS_CTRL_Base.Label
    Protected WithEvents Label4 As BS_CTRL_Base.Label
    Protected WithEvents Label6 As BS_CTRL_Base.Label
    Protected WithEvents Label8 As BS_CTRL_Base.Label
    Protected WithEvents Label9 As BS_CTRL_Base.Label
    Protected WithEvents ctlProdoctCode_6 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_5 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_4 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_3 As BS_CTRL_Base.TextBox
    Protected WithEvents ctlProdoctCode_2 As BS_CTRL_Base.TextBox
    Friend WithEvents ctlRegister_No As BS_CTRL_Base.RadioButton
    Friend WithEvents ctlRegister_Yes As BS_CTRL_Base.RadioButton
    Friend WithEvents ctlTrial_No As BS_CTRL_Base.RadioButton
    Friend WithEvents ctlTrial_Yes As BS_CTRL_Base.RadioButton
    Friend WithEvents ctlBTN_Ok As BS_CTRL_Base.Button
    Friend WithEvents ctlBTN_Cancel As BS_CTRL_Base.Button
    Friend WithEvents ctlPanel_Trial As System.Windows.Forms.Panel
    Friend WithEvents ctlLabel_Trial As BS_CTRL_Base.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlProdoctCode_1 = New BS_CTRL_Base.TextBox(Me.components)
        Me.Label2 = New BS_CTRL_Base.Label(Me.components)
        Me.Label5 = New BS_CTRL_Base.Label(Me.components)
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
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ctlRegister_No = New BS_CTRL_Base.RadioButton(Me.components)
        Me.ctlRegister_Yes = New BS_CTRL_Base.RadioButton(Me.components)
        Me.Label16 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlBTN_Ok = New BS_CTRL_Base.Button(Me.components)
        Me.ctlBTN_Cancel = New BS_CTRL_Base.Button(Me.components)
        Me.ctlPanel_Trial = New System.Windows.Forms.Panel
        Me.ctlTrial_No = New BS_CTRL_Base.RadioButton(Me.components)
        Me.ctlTrial_Yes = New BS_CTRL_Base.RadioButton(Me.components)
        Me.ctlLabel_Trial = New BS_CTRL_Base.Label(Me.components)
        Me.Label8 = New BS_CTRL_Base.Label(Me.components)
        Me.Label9 = New BS_CTRL_Base.Label(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.ctlGroup_ProductCode.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ctlPanel_Trial.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Label5.Text = "Welcome to RenroVex Technologies.  To begin using this product you will need to ac" & _
            "tivate the product through the RenroVex website."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.ctlGroup_ProductCode.Location = New System.Drawing.Point(92, 176)
        Me.ctlGroup_ProductCode.Name = "ctlGroup_ProductCode"
        Me.ctlGroup_ProductCode.Size = New System.Drawing.Size(608, 64)
        Me.ctlGroup_ProductCode.TabIndex = 0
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
        'Panel4
        '
        Me.Panel4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Panel4.Controls.Add(Me.ctlRegister_No)
        Me.Panel4.Controls.Add(Me.ctlRegister_Yes)
        Me.Panel4.Location = New System.Drawing.Point(452, 248)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 24)
        Me.Panel4.TabIndex = 2
        Me.Panel4.TabStop = True
        Me.Panel4.Visible = False
        '
        'ctlRegister_No
        '
        Me.ctlRegister_No.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlRegister_No.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlRegister_No.Location = New System.Drawing.Point(120, 4)
        Me.ctlRegister_No.Name = "ctlRegister_No"
        Me.ctlRegister_No.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ctlRegister_No.Size = New System.Drawing.Size(72, 16)
        Me.ctlRegister_No.TabIndex = 1
        Me.ctlRegister_No.Text = "No"
        Me.ctlRegister_No.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctlRegister_No.ValueOriginal = Nothing
        '
        'ctlRegister_Yes
        '
        Me.ctlRegister_Yes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlRegister_Yes.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ctlRegister_Yes.Location = New System.Drawing.Point(8, 4)
        Me.ctlRegister_Yes.Name = "ctlRegister_Yes"
        Me.ctlRegister_Yes.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ctlRegister_Yes.Size = New System.Drawing.Size(88, 16)
        Me.ctlRegister_Yes.TabIndex = 0
        Me.ctlRegister_Yes.TabStop = True
        Me.ctlRegister_Yes.Text = "Yes"
        Me.ctlRegister_Yes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ctlRegister_Yes.ValueOriginal = Nothing
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label16.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label16.Location = New System.Drawing.Point(148, 248)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(312, 24)
        Me.Label16.TabIndex = 130
        Me.Label16.Text = "Would you like to register as a user on the RenroVex website?"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label16.Visible = False
        '
        'ctlBTN_Ok
        '
        Me.ctlBTN_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlBTN_Ok.BackColor = System.Drawing.SystemColors.Control
        Me.ctlBTN_Ok.ColorDefault = System.Drawing.SystemColors.ControlText
        Me.ctlBTN_Ok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlBTN_Ok.Location = New System.Drawing.Point(712, 248)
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
        Me.ctlBTN_Cancel.Location = New System.Drawing.Point(8, 248)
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
        Me.ctlPanel_Trial.Location = New System.Drawing.Point(416, 80)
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
        Me.ctlLabel_Trial.Location = New System.Drawing.Point(64, 80)
        Me.ctlLabel_Trial.Name = "ctlLabel_Trial"
        Me.ctlLabel_Trial.Size = New System.Drawing.Size(344, 24)
        Me.ctlLabel_Trial.TabIndex = 134
        Me.ctlLabel_Trial.Text = "Would you like to request a Trial Version?"
        Me.ctlLabel_Trial.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Location = New System.Drawing.Point(24, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(784, 32)
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "Product Activation Method 2:  Enter your Product Code below.  It is located under " & _
            "the CD in the packaging."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Location = New System.Drawing.Point(24, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(784, 32)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Product Activation Method 1:  If you do not have a product code, you can request " & _
            "to use a trial version of the product."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label7.Location = New System.Drawing.Point(0, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(800, 16)
        Me.Label7.TabIndex = 137
        '
        'dlgProductActivation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(800, 286)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ctlPanel_Trial)
        Me.Controls.Add(Me.ctlLabel_Trial)
        Me.Controls.Add(Me.ctlBTN_Cancel)
        Me.Controls.Add(Me.ctlBTN_Ok)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.ctlGroup_ProductCode)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Name = "dlgProductActivation"
        Me.ShowInTaskbar = True
        Me.Text = "RenroVex Technologies Product Activation"
        Me.ctlGroup_ProductCode.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ctlPanel_Trial.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
