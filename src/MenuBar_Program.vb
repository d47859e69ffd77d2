Option Explicit On 

Imports BS_BO_App_Main
Imports BS_BO_App_Main.Global
Imports BS_DO_App_Main

''' <summary>
''' Builds the Program menu with its Admin and Load Images submenus and handles the Click events of
''' its commands. Each handler wraps its work in Try/Catch and sends failures to mobjApp.HandleError
''' with mobjParentForm as owner. Journal windows are found and created through a Tag made of
''' "JOURNAL:" plus the journal ID on the parent's MDI children.
''' </summary>
Public Class MenuBar_Program
    ''' <summary>
    ''' Top-level Program item and the only item AddMenuItem inserts into a main menu; every other
    ''' item reaches the menu bar as one of its descendants.
    ''' </summary>
    Protected WithEvents mctlMenuBarItem_Program As New BS_CTRL_Base.MenuItem

    ''' <summary>
    ''' Parent of the Admin submenu, which is itself placed inside the Program menu just after the
    ''' Admin separator.
    ''' </summary>
    Protected WithEvents mctlMenuBarItem_Journal_Admin As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_Activate As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_Backup As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_BackupOffsite As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_CleanSystem As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_Export As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_LoadMaps As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_LoadWeather As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_Register As New BS_CTRL_Base.MenuItem

    Protected WithEvents mctlMenuBarItem_Program_NewJournal As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_OpenJournal As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_LoadImages As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_LoadImages_DeerObservations As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_Options As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_RecentJournals As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_LastJournal As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_CloseProgram As New BS_CTRL_Base.MenuItem
    ''' <summary>
    ''' Separator items: the constructor sets their Text to "-", which Windows Forms draws as a
    ''' divider line instead of a clickable command.
    ''' </summary>
    Protected WithEvents mctlMenuBarItem_Program_Admin_Bar As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_CloseProgram_Bar As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_Journal_Bar As New BS_CTRL_Base.MenuItem

    ''' <summary>
    ''' Owner for every dialog and error report raised here, and the MDI parent whose children are
    ''' searched when a journal opens. Nothing in this class assigns it, so the host must set it
    ''' after construction; Register, New Journal and Options cast it to mdpMain and fail with an
    ''' invalid cast on any other form type.
    ''' </summary>
    Public mobjParentForm As Form

    ''' <summary>
    ''' Only builds the item tree and captions; the Click handlers are bound by the WithEvents
    ''' fields and Handles clauses, not here. The ampersand in a caption marks its keyboard access
    ''' letter.
    ''' </summary>
    Public Sub New()

        '  Admin Menu
        mctlMenuBarItem_Journal_Admin.MenuItems.AddRange( _
            New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Journal_Admin_Activate, mctlMenuBarItem_Journal_Admin_Backup, mctlMenuBarItem_Journal_Admin_BackupOffsite, mctlMenuBarItem_Journal_Admin_CleanSystem, mctlMenuBarItem_Journal_Admin_Export, mctlMenuBarItem_Journal_Admin_LoadMaps, mctlMenuBarItem_Journal_Admin_LoadWeather, mctlMenuBarItem_Journal_Admin_Register})
        mctlMenuBarItem_Journal_Admin.Text = "&Admin"
        mctlMenuBarItem_Journal_Admin_Activate.Text = "&Activate"
        ' Activate is both disabled and hidden, so its Click handler can only run if other code
        ' enables and shows it.
        mctlMenuBarItem_Journal_Admin_Activate.Enabled = False
        mctlMenuBarItem_Journal_Admin_Activate.Visible = False
        mctlMenuBarItem_Journal_Admin_Backup.Text = "&Backup"
        mctlMenuBarItem_Journal_Admin_BackupOffsite.Text = "&Backup Offsite"
        mctlMenuBarItem_Journal_Admin_CleanSystem.Text = "&Clean System"
        mctlMenuBarItem_Journal_Admin_Export.Text = "&Export"
        mctlMenuBarItem_Journal_Admin_LoadMaps.Text = "&Load Maps"
        mctlMenuBarItem_Journal_Admin_LoadMaps.Visible = True
        mctlMenuBarItem_Journal_Admin_LoadWeather.Text = "&Load Weather"
        mctlMenuBarItem_Journal_Admin_LoadWeather.Visible = True
        mctlMenuBarItem_Journal_Admin_Register.Text = "&Register"
        '
        '  Load Images Menu
        mctlMenuBarItem_Program_LoadImages.MenuItems.AddRange( _
            New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Program_LoadImages_DeerObservations})
        mctlMenuBarItem_Program_LoadImages.Text = "&Load Images from Camera"
        mctlMenuBarItem_Program_LoadImages_DeerObservations.Text = "&Deer Observations"
        '
        '  Program Menu
        Me.mctlMenuBarItem_Program.MenuItems.AddRange( _
            New System.Windows.Forms.MenuItem() { _
            Me.mctlMenuBarItem_Program_NewJournal, Me.mctlMenuBarItem_Program_OpenJournal, Me.mctlMenuBarItem_Program_Journal_Bar, Me.mctlMenuBarItem_Program_LoadImages, Me.mctlMenuBarItem_Program_Admin_Bar, Me.mctlMenuBarItem_Journal_Admin, Me.mctlMenuBarItem_Program_Options, Me.mctlMenuBarItem_Program_RecentJournals, Me.mctlMenuBarItem_Program_LastJournal, Me.mctlMenuBarItem_Program_CloseProgram_Bar, Me.mctlMenuBarItem_Program_CloseProgram})
        ' The AddRange order above is the display order: New and Open Journal, a separator, Load
        ' Images, a separator, the Admin submenu, Options, Recent and Last Journal, a separator,
        ' then Close Program.
        Me.mctlMenuBarItem_Program.Text = "&Program"
        Me.mctlMenuBarItem_Program_NewJournal.Text = "&New Journal"
        Me.mctlMenuBarItem_Program_OpenJournal.Text = "&Open Journal"
        Me.mctlMenuBarItem_Program_Options.Text = "Options ..."
        Me.mctlMenuBarItem_Program_RecentJournals.Text = "&Recent Journals"
        ' Recent and Last Journal start hidden; DisableMenuItems still changes their Enabled
        ' state, which has no visible effect while they stay hidden.
        Me.mctlMenuBarItem_Program_RecentJournals.Visible = False
        Me.mctlMenuBarItem_Program_LastJournal.Text = "Last Journal"
        Me.mctlMenuBarItem_Program_LastJournal.Visible = False

        ' ShowShadowUnderMenuBar belongs to the BS_CTRL_Base.MenuItem subclass and is set the same
        ' way on all three separators.
        Me.mctlMenuBarItem_Program_Admin_Bar.ShowShadowUnderMenuBar = True
        Me.mctlMenuBarItem_Program_Admin_Bar.Text = "-"
        Me.mctlMenuBarItem_Program_Journal_Bar.ShowShadowUnderMenuBar = True
        Me.mctlMenuBarItem_Program_Journal_Bar.Text = "-"
        Me.mctlMenuBarItem_Program_CloseProgram_Bar.ShowShadowUnderMenuBar = True
        Me.mctlMenuBarItem_Program_CloseProgram_Bar.Text = "-"
        Me.mctlMenuBarItem_Program_CloseProgram.Text = "&Close Program"

    End Sub

    ''' <summary>
    ''' Inserts the whole Program menu into the host's main menu at vintIndex, for example 0 to make
    ''' it the first menu-bar entry. The index must lie between 0 and the current item count;
    ''' outside that range the collection throws and nothing here catches it.
    ''' </summary>
    Public Sub AddMenuItem( _
        ByVal vobjMenu As System.Windows.Forms.MainMenu, _
        ByVal vintIndex As Integer)

        vobjMenu.MenuItems.Add(vintIndex, Me.mctlMenuBarItem_Program) ' Menu item to existing menu

    End Sub

    ''' <summary>
    ''' Sets the Enabled state of the journal commands from a reason keyword matched
    ''' case-insensitively, so "load failure" and "LOAD FAILURE" act alike. An unknown keyword
    ''' changes nothing, and a Nothing argument throws on ToUpper. Admin, Options and Close Program
    ''' are not touched by any branch.
    ''' </summary>
    Public Sub DisableMenuItems(ByVal vstrReason As String)

        Select Case vstrReason.ToUpper()
            Case "ENABLE"
                Me.mctlMenuBarItem_Program_NewJournal.Enabled = True
                Me.mctlMenuBarItem_Program_OpenJournal.Enabled = True
                Me.mctlMenuBarItem_Program_LoadImages.Enabled = True
                Me.mctlMenuBarItem_Program_RecentJournals.Enabled = True
                Me.mctlMenuBarItem_Program_LastJournal.Enabled = True
            ' Turns off every journal command including New Journal; the Activate handler uses
            ' this keyword when activation is not confirmed.
            Case "LOAD FAILURE"
                Me.mctlMenuBarItem_Program_NewJournal.Enabled = False
                Me.mctlMenuBarItem_Program_OpenJournal.Enabled = False
                Me.mctlMenuBarItem_Program_LoadImages.Enabled = False
                Me.mctlMenuBarItem_Program_RecentJournals.Enabled = False
                Me.mctlMenuBarItem_Program_LastJournal.Enabled = False
            ' Same as LOAD FAILURE except that New Journal keeps whatever state it already had,
            ' leaving creation as the one journal command not switched off.
            Case "NO JOURNALS"
                Me.mctlMenuBarItem_Program_OpenJournal.Enabled = False
                Me.mctlMenuBarItem_Program_LoadImages.Enabled = False
                Me.mctlMenuBarItem_Program_RecentJournals.Enabled = False
                Me.mctlMenuBarItem_Program_LastJournal.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Shows the product activation dialog; any result other than OK, including closing the dialog,
    ''' disables the journal commands through the LOAD FAILURE keyword. Errors from that disabling
    ''' are swallowed by the inner Try, while errors from creating or showing the dialog go to
    ''' HandleError.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_Activate_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_Activate.Click

        Try
            Dim objDlg As New dlgProductActivation()

            If objDlg.ShowDialog(Me.mobjParentForm) <> DialogResult.OK Then
                Try
                    DisableMenuItems("LOAD FAILURE")
                    DisableMenuItems("LOAD FAILURE")
                Catch oException As Exception
                End Try
            End If

        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Copies the database file to a timestamped .bak file under mobjApp.DirLocal and then reports
    ''' whether the copy exists. The progress indicator is created before the Try so the Catch can
    ''' still reach it and close it.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_Backup_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_Backup.Click

        Dim objDlgProgressIndicator As New BS_COMM_DIALOGS.DlgProgressIndicator()

        Try
            Dim strFileName_Backup As String
            Dim strMessage As String

            objDlgProgressIndicator.ctlMessageInfo.Text = "Please wait while creating backup file."
            objDlgProgressIndicator.TopMost = True
            objDlgProgressIndicator.ctlAuto.Enabled = True
            objDlgProgressIndicator.Show()

            '  Create backup file name and path
            strFileName_Backup = _
                mobjApp.DirLocal & _
                "\" & _
                "BUCKSPY" & "-" & Date.Now.ToString("yyyyMMdd-HHmmss") & ".bak"

            '  Backup the database
            System.IO.File.Copy(mobjApp.DirDatabase & "\" & "BUCKSPY" & ".db", strFileName_Backup)

            ' The backup name is DirLocal, a fixed prefix and a yyyyMMdd-HHmmss stamp, so a backup
            ' taken at 09:30:05 ends in "-093005.bak". File.Copy does not overwrite, so two
            ' backups started within the same second collide and the second throws into the Catch.
            ' The indicator is TopMost, so it is closed before the message box to keep it from
            ' covering the box.
            objDlgProgressIndicator.Close()

            '  Check for existence of backup file.
            If System.IO.File.Exists(strFileName_Backup) Then
                strMessage = "The following file was created as a backup of the BuckSpy database:" & Environment.NewLine & Environment.NewLine & strFileName_Backup
            Else
                strMessage = "The backup file was not created!"
            End If

            MsgBox(strMessage, MsgBoxStyle.Information, mobjApp.ApplicationTitle)

        Catch oExcept As Exception
            ' The failure can happen before Show or after the normal Close, so the indicator is
            ' closed only while it is still on screen.
            If objDlgProgressIndicator.Visible Then objDlgProgressIndicator.Close()
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows the offsite backup dialog modally over the parent; its result is not examined and any
    ''' exception goes to HandleError.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_BackupOffsite_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_BackupOffsite.Click

        Try
            Dim objDlgAdminBackupOffsite As New dlgAdminBackupOffsite()

            objDlgAdminBackupOffsite.ShowDialog(Me.mobjParentForm)

        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows the clean-system dialog modally; as with the offsite backup, the dialog result is not
    ''' examined.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_CleanSystem_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_CleanSystem.Click

        Try
            Dim objDlgAdminCleanSystem As New dlgAdminCleanSystem()

            objDlgAdminCleanSystem.ShowDialog(Me.mobjParentForm)

        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Runs Admin.Export behind the progress indicator and then judges success only by whether the
    ''' file named in objAdmin.mstrFileName_ZIP exists, so a missing file produces the "not created"
    ''' message rather than an error report.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_Export_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_Export.Click

        Dim objDlgProgressIndicator As New BS_COMM_DIALOGS.DlgProgressIndicator()

        Try
            objDlgProgressIndicator.ctlMessageInfo.Text = "Please wait while creating export file."
            objDlgProgressIndicator.TopMost = True
            objDlgProgressIndicator.ctlAuto.Enabled = True
            objDlgProgressIndicator.Show()

            Dim objAdmin As New Admin()
            objAdmin.Export()

            objDlgProgressIndicator.Close()

            Dim strMessage As String

            '  Check for existence of compressed file.
            If System.IO.File.Exists(objAdmin.mstrFileName_ZIP) Then
                strMessage = "The following file was created as an export of data from the BuckSpy database:" & Environment.NewLine & Environment.NewLine & objAdmin.mstrFileName_ZIP
            Else
                strMessage = "The export file was not created!"
            End If

            MsgBox(strMessage, MsgBoxStyle.Information, mobjApp.ApplicationTitle)

        Catch oExcept As Exception
            If objDlgProgressIndicator.Visible Then objDlgProgressIndicator.Close()
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Checks the product type, lets the user pick one file starting at the desktop, passes it to
    ''' Map.ProcessCompressedMapFile and marks it as processed by copying it to a .loaded.zip name
    ''' and deleting the original. Cancelling the file dialog ends the handler without any message.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_LoadMaps_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_LoadMaps.Click

        Dim objDlgProgressIndicator As New BS_COMM_DIALOGS.DlgProgressIndicator()

        Try
            Dim strMessage As String

            '  Check if the product type includes the mapping functionality.
            If Not (mobjApp.PRODUCT_TYPE_ID >= 3020 And mobjApp.PRODUCT_TYPE_ID < 4000 Or mobjApp.PRODUCT_TYPE_ID < 2000) Then
                strMessage = _
                    "[INPUTERROR]" & _
                    "To use the mapping functionality you will need to purchase an upgrade." & Environment.NewLine & Environment.NewLine & _
                    "  Go to the http://www.upgrade-info.example website for more information"
                Throw New Exception(strMessage)
            End If

            '  Selecting file name and location for map files
            Dim bolCompressedFile As Boolean = False
            Dim strFileName As String = ""
            Dim objDialog As New OpenFileDialog
            objDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            objDialog.Multiselect = False
            objDialog.ShowReadOnly = False
            ' ShowDialog blocks until the user picks a file or cancels; only OK goes on to load
            ' anything.
            Dim objDialogResult As System.Windows.Forms.DialogResult = objDialog.ShowDialog(Me.mobjParentForm)

            If objDialogResult = DialogResult.OK Then
                strFileName = objDialog.FileName
                If strFileName.Length > 3 Then
                    If Right(strFileName, 3).ToUpper = "ZIP" Then bolCompressedFile = True
                End If

                If strFileName <> "" Then
                    If System.IO.File.Exists(strFileName) Then

                        '  Load the compressed file.
                        objDlgProgressIndicator.ctlMessageInfo.Text = "Please wait while loading map file."
                        objDlgProgressIndicator.TopMost = True
                        objDlgProgressIndicator.ctlAuto.Enabled = True
                        objDlgProgressIndicator.Show()

                        Dim objMap As New BS_BO_Map.Map()

                        ' The file is processed before the rename, so if processing throws, the
                        ' copy and delete below are skipped and the file keeps its original name.
                        objMap.ProcessCompressedMapFile(strFileName)

                        objDlgProgressIndicator.Close()

                        ' The new name drops the last four characters and appends .loaded.zip, so
                        ' C:\Maps\area.zip becomes C:\Maps\area.loaded.zip, while a name such as
                        ' survey.gz becomes surve.loaded.zip.
                        strMessage = _
                            "The following map file was loaded and then renamed to " & strFileName.Substring(0, strFileName.Length - 4) & ".loaded.zip:" & _
                            Environment.NewLine & Environment.NewLine & _
                            strFileName

                        '  Rename the zip file.
                        System.IO.File.Copy(strFileName, strFileName.Substring(0, strFileName.Length - 4) & ".loaded.zip")
                        ' Copy followed by Delete acts as the rename; if a .loaded.zip file of
                        ' that name already exists the copy throws, the original stays in place
                        ' and the success message composed above is never shown.
                        System.IO.File.Delete(strFileName)

                    Else
                        strMessage = _
                            "The following map file was not found." & _
                            Environment.NewLine & Environment.NewLine & _
                            strFileName
                    End If

                    ' Shown for both the loaded and the not-found outcome, after the indicator has
                    ' been closed.
                    MsgBox(strMessage, MsgBoxStyle.Information, mobjApp.ApplicationTitle)
                End If
            End If

        Catch oExcept As Exception
            If objDlgProgressIndicator.Visible Then objDlgProgressIndicator.Close()
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Load Maps without the product-type check: the chosen file goes to
    ''' Weather.ProcessCompressedWeatherFile and is renamed to .loaded.zip the same way afterwards.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_LoadWeather_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_LoadWeather.Click

        Dim objDlgProgressIndicator As New BS_COMM_DIALOGS.DlgProgressIndicator()

        Try
            Dim strMessage As String

            '  Selecting file name and location for weather files
            Dim bolCompressedFile As Boolean = False
            Dim strFileName As String = ""
            Dim objDialog As New OpenFileDialog
            objDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            objDialog.Multiselect = False
            objDialog.ShowReadOnly = False
            Dim objDialogResult As System.Windows.Forms.DialogResult = objDialog.ShowDialog(Me.mobjParentForm)

            If objDialogResult = DialogResult.OK Then
                strFileName = objDialog.FileName
                If strFileName.Length > 3 Then
                    If Right(strFileName, 3).ToUpper = "ZIP" Then bolCompressedFile = True
                End If

                If strFileName <> "" Then
                    If System.IO.File.Exists(strFileName) Then

                        '  Load the compressed file.
                        objDlgProgressIndicator.ctlMessageInfo.Text = "Please wait while loading weather file."
                        objDlgProgressIndicator.TopMost = True
                        objDlgProgressIndicator.ctlAuto.Enabled = True
                        objDlgProgressIndicator.Show()

                        Dim objWeather As New BS_BO_Weather.Weather()

                        objWeather.ProcessCompressedWeatherFile(strFileName)

                        objDlgProgressIndicator.Close()

                        strMessage = _
                            "The following weather file was loaded and then renamed to " & strFileName.Substring(0, strFileName.Length - 4) & ".loaded.zip:" & _
                            Environment.NewLine & Environment.NewLine & _
                            strFileName

                        '  Rename the zip file.
                        System.IO.File.Copy(strFileName, strFileName.Substring(0, strFileName.Length - 4) & ".loaded.zip")
                        System.IO.File.Delete(strFileName)

                    Else
                        ' Reached when the chosen path fails File.Exists, for example when the
                        ' file was moved between selecting it and this check.
                        strMessage = _
                            "The following weather file was not found." & _
                            Environment.NewLine & Environment.NewLine & _
                            strFileName
                    End If

                    MsgBox(strMessage, MsgBoxStyle.Information, mobjApp.ApplicationTitle)
                End If
            End If

        Catch oExcept As Exception
            If objDlgProgressIndicator.Visible Then objDlgProgressIndicator.Close()
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Delegates to the parent's DisplayProductPurchase, so mobjParentForm must be an mdpMain; any
    ''' other form type raises an invalid-cast error that HandleError reports.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_Register_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Admin_Register.Click

        Try
            CType(Me.mobjParentForm, mdpMain).DisplayProductPurchase()
        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Closes the parent form; its closing events run inside this Try, so an exception thrown there
    ''' is reported through HandleError.
    ''' </summary>
    Private Sub mctlMenuBarItem_Program_CloseProgram_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Program_CloseProgram.Click

        Try
            mobjParentForm.Close()
        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    Private Sub mctlMenuBarItem_Program_LastJournal_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Program_LastJournal.Click

    End Sub

    ''' <summary>
    ''' Runs the bulk image loader and, on OK, opens the journal it reports in mintJournal_ID by the
    ''' same steps as Open Journal: bring an existing window forward, or else check the password,
    ''' resolve the journal type and load its window from an external assembly. An ID with no
    ''' APP_JOURNAL row ends the handler without a message.
    ''' </summary>
    Private Sub mctlMenuBarItem_Program_LoadImages_DeerObservations_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Program_LoadImages_DeerObservations.Click

        Try
            Dim objDlgBulkLoader As New dlgImageBulkLoader()

            objDlgBulkLoader.ShowDialog(Me.mobjParentForm)

            ' The form's DialogResult after ShowDialog returns holds the same value ShowDialog
            ' returned.
            If objDlgBulkLoader.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim intJournal_ID As Integer = objDlgBulkLoader.mintJournal_ID
                Dim intTypeJournal_ID As Integer

                '  Make sure only one journal of a given ID is open.
                Dim objTblAppJournal As New TBL_APP_JOURNAL()
                objTblAppJournal.Populate(intJournal_ID)

                If objTblAppJournal.DataSet.APP_JOURNAL.Rows.Count > 0 Then

                    '  Check if a window is already opened for the selected buck.
                    Dim objForm As System.Windows.Forms.Form
                    ' objForm is both the loop variable and the result: a matching Tag exits with
                    ' it still set, each non-match resets it to Nothing, and with no MDI children
                    ' it keeps its initial Nothing. For journal 42 the Tag sought is "JOURNAL:42".
                    For Each objForm In Me.mobjParentForm.MdiChildren
                        If CStr(objForm.Tag) = "JOURNAL:" & intJournal_ID.ToString Then
                            objForm.BringToFront()
                            Exit For
                        Else
                            objForm = Nothing
                        End If
                    Next

                    '  If a window for the selected buck was not already opened then open it.
                    If objForm Is Nothing Then
                        Dim bolPasswordMatch As Boolean = False
                        Dim objRowJournal As DS_APP_JOURNAL.APP_JOURNALRow
                        ' Rows(0) exists because the row count check above passed.
                        objRowJournal = objTblAppJournal.DataSet.APP_JOURNAL.Rows(0)

                        '  Check password of journal.
                        If Not objRowJournal.IsPASSWORDNull Then
                            ' The password dialog receives the stored password, and only its OK
                            ' result counts as a match; cancelling leaves bolPasswordMatch False
                            ' and no window opens. A NULL PASSWORD column skips the prompt
                            ' entirely.
                            Dim objDlgPasswordEntry As New BS_CO_Standard.dlgPasswordEntry()
                            objDlgPasswordEntry.mstrPassword = objRowJournal.PASSWORD.ToString
                            If objDlgPasswordEntry.ShowDialog(Me.mobjParentForm) = Windows.Forms.DialogResult.OK Then
                                bolPasswordMatch = True
                            End If
                        Else
                            bolPasswordMatch = True
                        End If

                        '  If the user entered the correct password.
                        If bolPasswordMatch Then

                            '  Determine the type of buck window we want to open.
                            intTypeJournal_ID = Convert.ToInt32(objRowJournal.TYPEJOURNAL_ID)
                            ' TYPEJOURNAL_ID selects the CODE_TYPEJOURNAL row whose CODE_FILENAME
                            ' gives the assembly path and CODE_NAMESPACE the namespace of the
                            ' mdcJournal form.
                            Dim objTblCodeTypeJournal As New TBL_CODE_TYPEJOURNAL()
                            objTblCodeTypeJournal.Populate(intTypeJournal_ID)

                            If objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows.Count > 0 Then
                                Dim objRow As DS_CODE_TYPEJOURNAL.CODE_TYPEJOURNALRow
                                objRow = objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows(0)
                                Dim objForm_BuckProperties As BS_CTRL_Base.Form

                                '  Set up the 'properties' form.
                                objForm_BuckProperties = Window_ShowExternal(Trim(objRowJournal.NAME_OF_JOURNAL), Trim(objRow.CODE_FILENAME), Trim(objRow.CODE_NAMESPACE) & ".mdcJournal")
                                ' The window is made an MDI child and tagged before Show so the
                                ' duplicate search finds it next time, and it gets the journal ID
                                ' as its first Values entry before Show and InfoRefresh run.
                                objForm_BuckProperties.MdiParent = Me.mobjParentForm
                                objForm_BuckProperties.Tag = "JOURNAL:" & intJournal_ID.ToString
                                objForm_BuckProperties.Values.Add(intJournal_ID)
                                objForm_BuckProperties.Show()
                                objForm_BuckProperties.InfoRefresh(Me.mobjParentForm)
                            Else
                                ' Reached when the journal's type has no CODE_TYPEJOURNAL row; the
                                ' exception is reported through HandleError.
                                Throw New Exception("The program was unable to determine the type of journal to open.")
                            End If
                        End If
                    End If
                End If
            End If

        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Chooses a journal type, runs that type's external dlgProperties form to create the journal
    ''' and, after a successful save, opens the new journal's mdcJournal window. The number of rows
    ''' Populate(Nothing) returns decides the choice: more than one shows dlgJournalNew, exactly one
    ''' is taken directly, and none leaves the ID at -1 so nothing happens.
    ''' </summary>
    Private Sub mctlMenuBarItem_Program_NewJournal_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Program_NewJournal.Click

        Try
            ' -1 means no type has been chosen; cancelling the chooser or an empty type table
            ' keeps it, and the If below then skips all further work.
            Dim intTypeJournal_ID As Integer = -1 '  BugTrack #133

            '  Get the journal type ID
            Dim objTblCodeTypeJournal As New TBL_CODE_TYPEJOURNAL()
            objTblCodeTypeJournal.Populate(Nothing)

            If objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows.Count > 1 Then
                Dim objDlgBuckNew As New dlgJournalNew()

                objDlgBuckNew.ShowDialog(Me.mobjParentForm)

                '  If the New Journal window has not been canceled.
                If objDlgBuckNew.mbolCanceled = False Then
                    intTypeJournal_ID = objDlgBuckNew.Values.Item(0)
                End If
            ElseIf objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows.Count = 1 Then

                '  Get the only journal type ID.
                Dim objRowCodeTypeJournal As DS_CODE_TYPEJOURNAL.CODE_TYPEJOURNALRow
                objRowCodeTypeJournal = objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows(0)
                intTypeJournal_ID = Convert.ToInt32(objRowCodeTypeJournal.CODE_ID)
            End If

            If intTypeJournal_ID <> -1 Then

                ' This is mdpMain's parameterless DisableMenuItems, not this class's keyword
                ' version; it is called again after a successful save.
                CType(Me.mobjParentForm, mdpMain).DisableMenuItems()

                '  Get the program to load from the database.
                Dim objRowCodeTypeJournal As DS_CODE_TYPEJOURNAL.CODE_TYPEJOURNALRow
                Dim objForm_Properties As BS_CTRL_Base.Form

                ' The table is populated again with the chosen ID so that Rows(0) is that type's
                ' row, because the chooser path produced only an ID.
                objTblCodeTypeJournal.Populate(intTypeJournal_ID)
                objRowCodeTypeJournal = objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows(0)
                objForm_Properties = Window_ShowExternal(Trim(objRowCodeTypeJournal.CODE_DESC), Trim(objRowCodeTypeJournal.CODE_FILENAME), Trim(objRowCodeTypeJournal.CODE_NAMESPACE) & ".dlgProperties")
                ' The properties form gets Values(0) = Nothing, meaning no journal exists yet, and
                ' Values(1) = the type ID. After it closes with OK, a non-Nothing Values(0) is
                ' read as the new journal's ID.
                objForm_Properties.Values.Add(Nothing)
                objForm_Properties.Values.Add(intTypeJournal_ID)

                '  Display the form modally on the mdi parent.
                Dim objDialogResult As System.Windows.Forms.DialogResult
                objDialogResult = objForm_Properties.ShowDialog(Me.mobjParentForm)

                '  If the window was accepted then load the deer properties window.
                If objDialogResult = Windows.Forms.DialogResult.OK Then

                    '  If a buck id was returned then the save was successful.
                    If objForm_Properties.Values.Count > 0 AndAlso Not objForm_Properties.Values(0) Is Nothing Then

                        CType(Me.mobjParentForm, mdpMain).DisableMenuItems()

                        '  Redirect to the deer properties window.
                        Dim objForm_BuckProperties As BS_CTRL_Base.Form
                        objForm_BuckProperties = Window_ShowExternal(Trim(objRowCodeTypeJournal.CODE_DESC), Trim(objRowCodeTypeJournal.CODE_FILENAME), Trim(objRowCodeTypeJournal.CODE_NAMESPACE) & ".mdcJournal")
                        ' Tag and Values use the returned ID, so ID 57 gives the Tag "JOURNAL:57",
                        ' the same text Open Journal searches for, and opening that journal later
                        ' brings this window forward.
                        objForm_BuckProperties.MdiParent = Me.mobjParentForm

                        '  Set the Tag for the deer properties window and load it.
                        objForm_BuckProperties.Tag = "JOURNAL:" & objForm_Properties.Values(0).ToString
                        objForm_BuckProperties.Values.Add(objForm_Properties.Values(0))
                        objForm_BuckProperties.Show()
                        objForm_BuckProperties.InfoRefresh(Me.mobjParentForm)
                    End If
                End If

            End If

        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a journal in dlgJournalOpen, which returns the ID as Values(0), then
    ''' either brings the journal's existing MDI window to the front or, after any password check,
    ''' loads the window class named by the journal's type from its external assembly.
    ''' </summary>
    Private Sub mctlMenuBarItem_Program_OpenJournal_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Program_OpenJournal.Click

        Try
            Dim objDlgJournalOpen As New dlgJournalOpen()

            objDlgJournalOpen.ShowDialog(Me.mobjParentForm)

            '  If the window was opened and a buck was selected.
            If objDlgJournalOpen.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim intJournal_ID As Integer = objDlgJournalOpen.Values(0)
                Dim intTypeJournal_ID As Integer

                '  Make sure only one deer of a given ID is open.
                Dim objTblAppJournal As New TBL_APP_JOURNAL()
                objTblAppJournal.Populate(intJournal_ID)

                If objTblAppJournal.DataSet.APP_JOURNAL.Rows.Count > 0 Then

                    '  Check if a window is already opened for the selected buck.
                    Dim objForm As System.Windows.Forms.Form
                    ' Same search as Window_ShowExisting: objForm ends up set only when a child's
                    ' Tag equals "JOURNAL:" plus the chosen ID.
                    For Each objForm In Me.mobjParentForm.MdiChildren
                        If CStr(objForm.Tag) = "JOURNAL:" & intJournal_ID.ToString Then
                            objForm.BringToFront()
                            Exit For
                        Else
                            objForm = Nothing
                        End If
                    Next

                    '  If a window for the selected buck was not already opened then open it.
                    If objForm Is Nothing Then
                        Dim bolPasswordMatch As Boolean = False
                        Dim objRowJournal As DS_APP_JOURNAL.APP_JOURNALRow
                        objRowJournal = objTblAppJournal.DataSet.APP_JOURNAL.Rows(0)

                        '  Check password of journal.
                        If Not objRowJournal.IsPASSWORDNull Then
                            Dim objDlgPasswordEntry As New BS_CO_Standard.dlgPasswordEntry
                            objDlgPasswordEntry.mstrPassword = objRowJournal.PASSWORD.ToString
                            If objDlgPasswordEntry.ShowDialog(Me.mobjParentForm) = Windows.Forms.DialogResult.OK Then
                                bolPasswordMatch = True
                            End If
                        Else
                            bolPasswordMatch = True
                        End If

                        '  If the user entered the correct password.
                        If bolPasswordMatch Then

                            '  Determine the type of buck window we want to open.
                            intTypeJournal_ID = Convert.ToInt32(objRowJournal.TYPEJOURNAL_ID)
                            Dim objTblCodeTypeJournal As New TBL_CODE_TYPEJOURNAL()
                            objTblCodeTypeJournal.Populate(intTypeJournal_ID)

                            If objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows.Count > 0 Then
                                Dim objRow As DS_CODE_TYPEJOURNAL.CODE_TYPEJOURNALRow
                                ' NAME_OF_JOURNAL is passed as the description, which
                                ' Window_ShowExternal uses only in its error messages.
                                objRow = objTblCodeTypeJournal.DataSet.CODE_TYPEJOURNAL.Rows(0)
                                Dim objForm_BuckProperties As BS_CTRL_Base.Form

                                '  Set up the 'properties' form.
                                objForm_BuckProperties = Window_ShowExternal(Trim(objRowJournal.NAME_OF_JOURNAL), Trim(objRow.CODE_FILENAME), Trim(objRow.CODE_NAMESPACE) & ".mdcJournal")
                                objForm_BuckProperties.MdiParent = Me.mobjParentForm
                                objForm_BuckProperties.Tag = "JOURNAL:" & intJournal_ID.ToString
                                objForm_BuckProperties.Values.Add(intJournal_ID)
                                objForm_BuckProperties.Show()
                                objForm_BuckProperties.InfoRefresh(Me.mobjParentForm)
                            Else
                                Throw New Exception("The program was unable to determine the type of journal to open.")
                            End If
                        End If
                    End If
                End If
            End If

        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows the options dialog and then refreshes the menus and reapplies the MDI background from
    ''' the INI file whatever the dialog returned, so a cancelled dialog still triggers the refresh.
    ''' </summary>
    Private Sub mctlMenuBarItem_Program_Options_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Program_Options.Click

        Try
            '  Display modal form for program options.
            Dim objDlg As New dlgOptions()
            objDlg.ShowDialog(Me.mobjParentForm)

            '  An option like a default background option may be updated and need to be refreshed.
            Dim objMdp As mdpMain = CType(Me.mobjParentForm, mdpMain)

            objMdp.DisableMenuItems()

            '  Set the default background based on the App Settings INI file.
            Dim objINIFile As New INIFile
            ' The INI file is read from mobjApp.DirLocal, with "TRUE" passed as the default for
            ' the APPLICATION_DEFAULTBACKGROUND key.
            objINIFile.mstrINIFileName = "App_Main.exe.ini"
            objINIFile.mstrINIFilePath = mobjApp.DirLocal
            Dim strValue As String = objINIFile.Read("appsettings", "APPLICATION_DEFAULTBACKGROUND", "TRUE")

            ' CBool accepts "True" or "false" in any case and also numeric text such as "0"; any
            ' other text makes it throw, and the Catch reports it.
            If Not (CBool(strValue)) Then
                Dim objAssembly As System.Reflection.Assembly
                Dim objStream As System.IO.Stream
                Dim objBmp As System.Drawing.Bitmap

                objAssembly = System.Reflection.Assembly.GetExecutingAssembly()
                ' The logo comes from an embedded resource of the executing assembly; if no
                ' resource has this name the stream is Nothing, objBmp stays Nothing, and Nothing
                ' is what Image receives.
                objStream = objAssembly.GetManifestResourceStream("App_Main.RenroVex logo REV copy.gif")

                '  Get the image.
                If Not objStream Is Nothing Then
                    objBmp = New System.Drawing.Bitmap(objStream)
                End If

                objMdp.ctlMdiClientController.BackColor = System.Drawing.Color.LightGray
                objMdp.ctlMdiClientController.Image = objBmp
                objMdp.ctlMdiClientController.StretchImage = False
                objMdp.ctlMdiClientController.ImageAlign = System.Drawing.ContentAlignment.BottomRight
            Else
                ' The default image is read from the resource file of the mdpMain form under the
                ' key ctlMdiClientController.Image and is drawn stretched and centred.
                Dim objResources As New System.Resources.ResourceManager(GetType(mdpMain))
                objMdp.ctlMdiClientController.BackColor = System.Drawing.SystemColors.ControlLightLight
                objMdp.ctlMdiClientController.Image = CType(objResources.GetObject("ctlMdiClientController.Image"), System.Drawing.Image)
                objMdp.ctlMdiClientController.StretchImage = True
                objMdp.ctlMdiClientController.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
            End If


        Catch oExcept As Exception
            mobjApp.HandleError(oExcept, Me.mobjParentForm)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns the MDI child whose Tag text equals vstrTag after bringing it to the front, or
    ''' Nothing when no child matches. For vstrTag "JOURNAL:42" only a child tagged exactly that way
    ''' is returned.
    ''' </summary>
    Private Function Window_ShowExisting(ByVal vstrTag As String) As BS_CTRL_Base.Form

        Dim objForm As System.Windows.Forms.Form

        '  Loop through all forms that belong to the MDI parent, checking for tag.
        For Each objForm In Me.mobjParentForm.MdiChildren
            If CStr(objForm.Tag) = vstrTag Then
                objForm.BringToFront()
                Exit For
            Else
                objForm = Nothing
            End If
        Next

        Return objForm

    End Function

    ''' <summary>
    ''' Loads the assembly at vstrFileName, looks up the type by the full name in vstrNameSpace (a
    ''' namespace plus ".mdcJournal" or ".dlgProperties"), creates it with its parameterless
    ''' constructor and returns it as a BS_CTRL_Base.Form. The form is neither shown nor parented
    ''' here; callers set MdiParent, Tag and Values themselves.
    ''' </summary>
    Private Function Window_ShowExternal(ByVal vstrDescription As String, ByVal vstrFileName As String, ByVal vstrNameSpace As String) As BS_CTRL_Base.Form

        Dim objAssembly As System.Reflection.Assembly
        Dim objForm As System.Windows.Forms.Form

        objAssembly = System.Reflection.Assembly.LoadFrom(vstrFileName)
        ' Assembly.GetType returns Nothing rather than throwing when the name is not found, and
        ' the next line turns that into an error naming the journal.
        Dim objType As System.Type = objAssembly.GetType(vstrNameSpace)
        If objType Is Nothing Then Throw New Exception("Unable to instanciate the properties window for the '" & vstrDescription & "' journal.")
        Dim objInstance As Object = Activator.CreateInstance(objType)
        If objInstance Is Nothing Then Throw New Exception("Unable to load the properties window for the '" & vstrDescription & "' journal.")
        objForm = CType(objInstance, System.Windows.Forms.Form)
        If objForm Is Nothing Then Throw New Exception("Unable to create the properties window for the '" & vstrDescription & "' journal.")

        ' CType throws an invalid-cast error when the created instance is not of the target type,
        ' both at the Form cast above and here, and the caller's Catch reports it.
        Return CType(objForm, BS_CTRL_Base.Form)

    End Function

End Class
