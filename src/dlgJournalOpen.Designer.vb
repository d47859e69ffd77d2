Partial Class dlgJournalOpen
    Inherits BS_CTRL_Base.FormDialog

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As BS_CTRL_Base.Label
    Friend WithEvents ctlJournals As BS_CTRL_Base.ListView
    Friend WithEvents ctlCancel As BS_CTRL_Base.Button
    Friend WithEvents ctlOK As BS_CTRL_Base.Button
    Friend WithEvents ListView_ColumnHeader1 As BS_CTRL_Base.ListView_ColumnHeader
    Friend WithEvents ListView_ColumnHeader2 As BS_CTRL_Base.ListView_ColumnHeader
    Friend WithEvents ctlDeleteSelectedJournal As System.Windows.Forms.CheckBox
    Friend WithEvents ListView_ColumnHeader3 As BS_CTRL_Base.ListView_ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New BS_CTRL_Base.Label(Me.components)
        Me.ctlJournals = New BS_CTRL_Base.ListView(Me.components)
        Me.ListView_ColumnHeader1 = New BS_CTRL_Base.ListView_ColumnHeader()
        Me.ListView_ColumnHeader2 = New BS_CTRL_Base.ListView_ColumnHeader()
        Me.ListView_ColumnHeader3 = New BS_CTRL_Base.ListView_ColumnHeader()
        Me.ctlCancel = New BS_CTRL_Base.Button(Me.components)
        Me.ctlOK = New BS_CTRL_Base.Button(Me.components)
        Me.ctlDeleteSelectedJournal = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select the Journal you would like to open."
        '
        'ctlJournals
        '
        Me.ctlJournals.AutoDiscover = False
        Me.ctlJournals.DataMember = Nothing
        Me.ctlJournals.DataSource = Nothing
        Me.ctlJournals.FullRowSelect = True
        Me.ctlJournals.GridLines = True
        Me.ctlJournals.HoverSelection = True
        Me.ctlJournals.Location = New System.Drawing.Point(3, 32)
        Me.ctlJournals.MultiSelect = False
        Me.ctlJournals.Name = "ctlJournals"
        Me.ctlJournals.Size = New System.Drawing.Size(493, 224)
        Me.ctlJournals.TabIndex = 0
        Me.ctlJournals.View = System.Windows.Forms.View.Details
        '
        'ListView_ColumnHeader1
        '
        Me.ListView_ColumnHeader1.AllowMove = False
        Me.ListView_ColumnHeader1.AllowResize = False
        Me.ListView_ColumnHeader1.DataType = "STRING"
        Me.ListView_ColumnHeader1.Field = "NAME_OF_JOURNAL"
        Me.ListView_ColumnHeader1.PctWidth = 100
        Me.ListView_ColumnHeader1.Sort = False
        Me.ListView_ColumnHeader1.Text = "Name Of Journal"
        '
        'ListView_ColumnHeader2
        '
        Me.ListView_ColumnHeader2.AllowMove = False
        Me.ListView_ColumnHeader2.AllowResize = False
        Me.ListView_ColumnHeader2.DataType = "DATETIME"
        Me.ListView_ColumnHeader2.Field = "DATE_LC"
        Me.ListView_ColumnHeader2.PctWidth = Nothing
        Me.ListView_ColumnHeader2.Sort = False
        Me.ListView_ColumnHeader2.Text = "Last Modified"
        Me.ListView_ColumnHeader2.Width = 100
        '
        'ListView_ColumnHeader3
        '
        Me.ListView_ColumnHeader3.AllowMove = False
        Me.ListView_ColumnHeader3.AllowResize = False
        Me.ListView_ColumnHeader3.DataType = "NUMERIC"
        Me.ListView_ColumnHeader3.Field = "JOURNAL_ID"
        Me.ListView_ColumnHeader3.PctWidth = 0
        Me.ListView_ColumnHeader3.Sort = False
        Me.ListView_ColumnHeader3.Text = "Journal ID"
        Me.ListView_ColumnHeader3.Width = 0
        '
        'ctlCancel
        '
        Me.ctlCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ctlCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlCancel.Location = New System.Drawing.Point(392, 260)
        Me.ctlCancel.Name = "ctlCancel"
        Me.ctlCancel.Size = New System.Drawing.Size(80, 24)
        Me.ctlCancel.TabIndex = 2
        Me.ctlCancel.Text = "&Cancel"
        '
        'ctlOK
        '
        Me.ctlOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctlOK.Location = New System.Drawing.Point(312, 260)
        Me.ctlOK.Name = "ctlOK"
        Me.ctlOK.Size = New System.Drawing.Size(80, 24)
        Me.ctlOK.TabIndex = 1
        Me.ctlOK.Text = "&Ok"
        '
        'ctlDeleteSelectedJournal
        '
        Me.ctlDeleteSelectedJournal.Location = New System.Drawing.Point(8, 256)
        Me.ctlDeleteSelectedJournal.Name = "ctlDeleteSelectedJournal"
        Me.ctlDeleteSelectedJournal.Size = New System.Drawing.Size(208, 24)
        Me.ctlDeleteSelectedJournal.TabIndex = 3
        Me.ctlDeleteSelectedJournal.Text = "Delete the selected Journal"
        '
        'dlgJournalOpen
        '
        Me.AcceptButton = Me.ctlOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.CancelButton = Me.ctlCancel
        Me.ClientSize = New System.Drawing.Size(504, 286)
        Me.Controls.Add(Me.ctlDeleteSelectedJournal)
        Me.Controls.Add(Me.ctlCancel)
        Me.Controls.Add(Me.ctlOK)
        Me.Controls.Add(Me.ctlJournals)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgJournalOpen"
        Me.Text = "Open Journal ..."
        Me.ResumeLayout(False)

    End Sub

End Class
