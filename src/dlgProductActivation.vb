' Runs the product activation dialog. The user types a 36-character product code into six boxes,
' or pastes it with Ctrl+V, and it is saved to the local App_Main.exe.ini file. When OK is
' pressed, the code is checked online through the Updater object, and on success the registration
' record is stored and the user is optionally registered. Both worker objects raise PostMessage,
' which the form captures so that their last message can be shown if activation fails.
' Update_Control runs after each edit and decides whether the trial panel and the OK button are
' enabled.
Option Strict Off
Option Explicit On

Imports System.Net

Imports BS_BO_App_Main
Imports BS_COMM_DIALOGS

Public Class dlgProductActivation
    Inherits BS_CTRL_Base.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AddHandler mobjRegister.PostMessage, AddressOf PostMessage
        ' Field initializers run after MyBase.New and before this point, so both worker objects
        ' already exist when their PostMessage events are wired to the single handler below.
        AddHandler mobjUpdater.PostMessage, AddressOf PostMessage

    End Sub

#End Region

    ''' <summary>
    ''' Filled from the Updater's values and executed only when the user chooses to register after a
    ''' successful activation.
    ''' </summary>
    Public mobjRegister As New BS_BO_App_Main.Register
    ''' <summary>
    ''' Carries the product code and type into CheckForUpdates, and carries the trial days and web
    ''' site user id back out for registration and saving.
    ''' </summary>
    Public mobjUpdater As New BS_BO_App_Main.Updater

    ''' <summary>
    ''' Holds the most recent message posted by either worker. It starts empty so a failure with no
    ''' posted message falls back to a fixed text.
    ''' </summary>
    Private mstrMessage As String = ""


#Region "Form Control Events"

    ''' <summary>
    ''' Copies the stored product row, if there is one, into loose Object variables and writes it
    ''' back with InsertUpdate, adding this machine's name, user, OS version and physical address.
    ''' Columns that are null in the row stay Nothing, so they go to InsertUpdate unset. It is only
    ''' called after a successful CheckForUpdates with a non-empty product code.
    ''' </summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)

        ' Stays False when Populate finds no row for the product code. The final InsertUpdate
        ' argument is then True, which marks the record as new.
        Dim blnExists As Boolean = False
        Dim dtmAPPLICATION_CONTACTED_FIRST, dtmAPPLICATION_CONTACTED_LAST As Object
        Dim intAPPLICATION_CONTACTED_NOTIMES As Object
        Dim blnAPPLICATION_FLAG_AUTODOWNLOAD As Object
        Dim dtmAPPLICATION_INSTALLED_DATE As Object
        Dim intAPPLICATION_INSTALLED_NOTIMES As Object
        Dim strAPPLICATION_VERSION_CURRENT As Object
        Dim strAPPLICATION_VERSION_MOSTRECENT As Object
        Dim blnSERVICES_FLAG_BACKUP, blnSERVICES_FLAG_GIS, blnSERVICES_FLAG_SUPPORT As Object, intSERVICES_FLAG_SUPPORT_LEVEL As Object, blnSERVICES_FLAG_UPDATE, blnSERVICES_FLAG_WEATHER As Object
        Dim strRegistration_GUID As Object
        Dim dtmUSER_FIRSTCONTACTED, dtmUSER_LASTCONTACTED As Object
        Dim intUSER_NOSUPPORTHOURS_TOTAL As Object
        Dim intUSER_NOSUPPORTHOURS_USED As Object

        Dim objRegisteredProduct As New BS_DO_App_Main.TBL_REGISTERED_PRODUCT
        objRegisteredProduct.Populate(mobjUpdater.mstrProduct_GUID)
        With objRegisteredProduct
            If .DataSet.Tables(0).Rows.Count > 0 Then
                Dim objDataRow As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow
                ' Only the first row is read. The typed row gives the Is...Null checks used below
                ' to skip null columns.
                objDataRow = .DataSet.Tables(0).Rows(0)
                blnExists = True
                If Not objDataRow.IsAPPLICATION_CONTACTED_FIRSTNull Then dtmAPPLICATION_CONTACTED_FIRST = objDataRow.APPLICATION_CONTACTED_FIRST
                If Not objDataRow.IsAPPLICATION_CONTACTED_LASTNull Then dtmAPPLICATION_CONTACTED_LAST = objDataRow.APPLICATION_CONTACTED_LAST
                If Not objDataRow.IsAPPLICATION_CONTACTED_NOTIMESNull Then intAPPLICATION_CONTACTED_NOTIMES = objDataRow.APPLICATION_CONTACTED_NOTIMES
                If Not objDataRow.IsAPPLICATION_FLAG_AUTODOWNLOADNull Then blnAPPLICATION_FLAG_AUTODOWNLOAD = objDataRow.APPLICATION_FLAG_AUTODOWNLOAD
                If Not objDataRow.IsAPPLICATION_INSTALLED_DATENull Then dtmAPPLICATION_INSTALLED_DATE = objDataRow.APPLICATION_INSTALLED_DATE
                If Not objDataRow.IsAPPLICATION_INSTALLED_NOTIMESNull Then intAPPLICATION_INSTALLED_NOTIMES = objDataRow.APPLICATION_INSTALLED_NOTIMES
                If Not objDataRow.IsAPPLICATION_VERSION_CURRENTNull Then strAPPLICATION_VERSION_CURRENT = objDataRow.APPLICATION_VERSION_CURRENT
                If Not objDataRow.IsAPPLICATION_VERSION_MOSTRECENTNull Then strAPPLICATION_VERSION_MOSTRECENT = objDataRow.APPLICATION_VERSION_MOSTRECENT
                If Not objDataRow.IsSERVICES_FLAG_BACKUPNull Then blnSERVICES_FLAG_BACKUP = objDataRow.SERVICES_FLAG_BACKUP
                If Not objDataRow.IsSERVICES_FLAG_GISNull Then blnSERVICES_FLAG_GIS = objDataRow.SERVICES_FLAG_GIS
                If Not objDataRow.IsSERVICES_FLAG_SUPPORTNull Then blnSERVICES_FLAG_SUPPORT = objDataRow.SERVICES_FLAG_SUPPORT
                If Not objDataRow.IsSERVICES_FLAG_SUPPORT_LEVELNull Then intSERVICES_FLAG_SUPPORT_LEVEL = objDataRow.SERVICES_FLAG_SUPPORT_LEVEL
                If Not objDataRow.IsSERVICES_FLAG_WEATHERNull Then blnSERVICES_FLAG_WEATHER = objDataRow.SERVICES_FLAG_WEATHER
                If Not objDataRow.IsSERVICES_FLAG_UPDATENull Then blnSERVICES_FLAG_UPDATE = objDataRow.SERVICES_FLAG_UPDATE
                ' The registration value is not read from the row; it is taken from the current
                ' machine on both branches, so a saved record always gets this machine's physical
                ' address.
                strRegistration_GUID = mobjApp.GetPhysicalAddress
                If Not objDataRow.IsUSER_FIRSTCONTACTEDNull Then dtmUSER_FIRSTCONTACTED = objDataRow.USER_FIRSTCONTACTED
                If Not objDataRow.IsUSER_LASTCONTACTEDNull Then dtmUSER_LASTCONTACTED = objDataRow.USER_LASTCONTACTED
                If Not objDataRow.IsUSER_NOSUPPORTHOURS_TOTALNull Then intUSER_NOSUPPORTHOURS_TOTAL = objDataRow.USER_NOSUPPORTHOURS_TOTAL
                If Not objDataRow.IsUSER_NOSUPPORTHOURS_USEDNull Then intUSER_NOSUPPORTHOURS_USED = objDataRow.USER_NOSUPPORTHOURS_USED
            Else
                ' A new record gets the current time, as a "yyyy-MM-dd HH:mm:ss" string, for first
                ' contact, last contact and install date. Its counters, flags and versions stay
                ' Nothing.
                dtmAPPLICATION_CONTACTED_FIRST = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                dtmAPPLICATION_CONTACTED_LAST = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                dtmAPPLICATION_INSTALLED_DATE = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                strRegistration_GUID = mobjApp.GetPhysicalAddress
            End If
            ' The product code, its generation date, the product type and the web site user id
            ' come from the Updater, as set by CheckForUpdates and Process_RegisterUser, not from
            ' the row.
            .InsertUpdate(mobjUpdater.mstrProduct_GUID, _
                           blnAPPLICATION_FLAG_AUTODOWNLOAD, _
                           dtmAPPLICATION_CONTACTED_FIRST, _
                           dtmAPPLICATION_CONTACTED_LAST, _
                           intAPPLICATION_CONTACTED_NOTIMES, _
                           dtmAPPLICATION_INSTALLED_DATE, _
                           intAPPLICATION_INSTALLED_NOTIMES, _
                           strAPPLICATION_VERSION_CURRENT, _
                           strAPPLICATION_VERSION_MOSTRECENT, _
                           mobjUpdater.mstrPRODUCT_GUID_DATE_GENERATED, _
                           mobjUpdater.mstrProduct_Type, _
                           blnSERVICES_FLAG_BACKUP, _
                           blnSERVICES_FLAG_GIS, _
                           blnSERVICES_FLAG_SUPPORT, _
                           intSERVICES_FLAG_SUPPORT_LEVEL, _
                           blnSERVICES_FLAG_UPDATE, _
                           blnSERVICES_FLAG_WEATHER, _
                           System.Environment.MachineName, _
                           System.Environment.UserName, _
                           strRegistration_GUID, _
                           System.Environment.OSVersion.ToString(), _
                           mobjUpdater.mstrWebSite_UserID, _
                           dtmUSER_FIRSTCONTACTED, _
                           dtmUSER_LASTCONTACTED, _
                           intUSER_NOSUPPORTHOURS_TOTAL, _
                           intUSER_NOSUPPORTHOURS_USED, _
                           Not blnExists)
        End With

        Dim objINI As New INIFile
        objINI.mstrINIFileName = "App_Main.exe.ini"
        objINI.mstrINIFilePath = mobjApp.DirLocal
        ' Writes the product code again after the database save, so the ini holds the code the
        ' Updater actually used.
        objINI.Write("appsettings", "PRODUCT_GUID", mobjUpdater.mstrProduct_GUID)
    End Sub

    Private Sub ctlBTN_Cancel_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Cancel.Click

        Try

            Me.Close()

        Catch objException As Exception
            ' The form is still closed when closing throws, so Cancel can never leave the dialog
            ' stuck open.
            mobjApp.HandleError(objException, Me)
            Me.Close()
        Finally
        End Try

    End Sub

    Private Sub ctlBTN_Ok_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Ok.Click
        ' Created before the Try so both Catch blocks can close it if it is still showing.
        Dim dlgProgress As New DlgProgressIndicator

        Try

            'Replace "O" with "0" on all product code text boxes.
            ctlProdoctCode_1.Text = ctlProdoctCode_1.Text.Replace("O", "0")
            ' Only upper-case letter O is replaced; lower-case o is left alone.
            ' Process_ActivateProduct repeats the same replacement.
            ctlProdoctCode_2.Text = ctlProdoctCode_2.Text.Replace("O", "0")
            ctlProdoctCode_3.Text = ctlProdoctCode_3.Text.Replace("O", "0")
            ctlProdoctCode_4.Text = ctlProdoctCode_4.Text.Replace("O", "0")
            ctlProdoctCode_5.Text = ctlProdoctCode_5.Text.Replace("O", "0")
            ctlProdoctCode_6.Text = ctlProdoctCode_6.Text.Replace("O", "0")

            Dim objINI As INIFile
            Dim strProductGUID As String
            ' The fifth and sixth boxes are joined without a dash. For example,
            ' 8+1+4+1+4+1+4+1+6+6 gives 36 characters, with a 12-character last group.
            strProductGUID = ctlProdoctCode_1.Text & "-" & ctlProdoctCode_2.Text & "-" & ctlProdoctCode_3.Text & "-" & ctlProdoctCode_4.Text & "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text

            'Save Product Guid
            objINI = New BS_BO_App_Main.INIFile
            ' The typed code is saved before anything is sent online, so it is reloaded by the
            ' Load handler next time even if activation fails. No length check is made here.
            objINI.mstrINIFileName = "App_Main.exe.ini"
            objINI.mstrINIFilePath = mobjApp.DirLocal
            objINI.Write("appsettings", "PRODUCT_GUID", strProductGUID)
            ' Cancel is the default result. It is only changed to OK after activation succeeds.
            Me.DialogResult = DialogResult.Cancel

            dlgProgress.ctlMessageInfo.Text = "Please wait while contacting www.renrovex.example."
            dlgProgress.TopMost = True
            dlgProgress.ctlAuto.Enabled = True
            ' Shown without blocking, so the check that follows runs on this thread while the
            ' progress dialog is visible.
            dlgProgress.Show()

            'Main Process
            If Process_ActivateProduct() Then
                ' On success the dialog is closed before the message box and browser window
                ' appear, so the caller gets OK however the user answers them.
                Me.DialogResult = DialogResult.OK
                Me.Close()
                Dim strMessage As String
                strMessage = "To stay updated with the latest information from Renrovex Technologies and to " & System.Environment.NewLine _
                             & "gain access to the members only section of our website please fill out the " & System.Environment.NewLine _
                             & "following registation form." & System.Environment.NewLine & System.Environment.NewLine _
                             & "Thank you."

                MsgBox(strMessage, MsgBoxStyle.OkOnly, mobjApp.ApplicationTitle)
                Dim objIE As Interop.SHDocVw.InternetExplorer
                ' Opens a visible Internet Explorer window through COM, at the registration page.
                objIE = New Interop.SHDocVw.InternetExplorer
                objIE.Visible = True
                objIE.Navigate("http://www.renrovex.example/Login/tabid/56/ctl/Register/Default.aspx")
            Else
                Dim strFinalMessage As String
                ' A message posted by the Register or Updater object during the attempt takes
                ' priority over the fixed failure text.
                If mstrMessage.Length > 0 Then
                    strFinalMessage = mstrMessage
                Else
                    strFinalMessage = "Product activation FAILED."
                End If
                MsgBox(strFinalMessage, MsgBoxStyle.OkOnly, mobjApp.ApplicationTitle)
            End If
            ' Reached only when no exception was thrown; the Catch blocks close the progress
            ' dialog themselves.
            dlgProgress.Close()
        Catch objWebException As WebException
            If dlgProgress.Visible = True Then dlgProgress.Close()
            ' Only a failed DNS lookup is treated as "no internet" and shown as an input error.
            ' Any other web failure goes to HandleError unchanged.
            If objWebException.Status = WebExceptionStatus.NameResolutionFailure Then
                'Internet not connected.  Can not downloaded updates.
                'Show hardcoded message or record an error in the error log.
                mobjApp.HandleError(New Exception("[INPUTERROR]This product requires an internet connection to activate."), Me)
            Else
                mobjApp.HandleError(objWebException, Me)
            End If
        Catch objException As Exception
            If dlgProgress.Visible = True Then dlgProgress.Close()
            mobjApp.HandleError(objException, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Switching the trial option changes whether OK can be pressed, so the controls are
    ''' re-evaluated.
    ''' </summary>
    Private Sub ctlTrial_Yes_CheckedChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlTrial_Yes.CheckedChanged

        Try

            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlProdoctCode_1_KeyUp(ByVal vobjSender As System.Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_1.KeyUp

        Try

            ' KeyUp fires after the key has changed the text, so the length already counts the
            ' character just typed. At 8 characters focus moves on.
            If ctlProdoctCode_1.Text.Trim.Length = 8 Then ctlProdoctCode_2.Focus()
            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlProdoctCode_2_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_2.KeyUp

        Try

            ' Boxes two to four each move on at 4 characters. Backspace in an empty box goes back
            ' to the previous box with the caret at its end, so deleting can carry on across
            ' boxes.
            If ctlProdoctCode_2.Text.Trim.Length = 4 Then
                ctlProdoctCode_3.Focus()
            ElseIf ctlProdoctCode_2.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = Keys.Back Then
                ctlProdoctCode_1.Focus()
                ctlProdoctCode_1.SelectionStart = ctlProdoctCode_1.Text.Length
            End If
            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlProdoctCode_3_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_3.KeyUp

        Try

            If ctlProdoctCode_3.Text.Trim.Length = 4 Then
                ctlProdoctCode_4.Focus()
            ElseIf ctlProdoctCode_3.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = Keys.Back Then
                ctlProdoctCode_2.Focus()
                ctlProdoctCode_2.SelectionStart = ctlProdoctCode_2.Text.Length
            End If
            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlProdoctCode_4_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_4.KeyUp

        Try

            If ctlProdoctCode_4.Text.Trim.Length = 4 Then
                ctlProdoctCode_5.Focus()
            ElseIf ctlProdoctCode_4.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = Keys.Back Then
                ctlProdoctCode_3.Focus()
                ctlProdoctCode_3.SelectionStart = ctlProdoctCode_3.Text.Length
            End If
            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlProdoctCode_5_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_5.KeyUp

        Try

            ' The fifth and sixth boxes each hold 6 characters, together forming the 12-character
            ' last group of the code.
            If ctlProdoctCode_5.Text.Trim.Length = 6 Then
                ctlProdoctCode_6.Focus()
            ElseIf ctlProdoctCode_5.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = Keys.Back Then
                ctlProdoctCode_4.Focus()
                ctlProdoctCode_4.SelectionStart = ctlProdoctCode_4.Text.Length
            End If
            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlProdoctCode_6_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_6.KeyUp

        Try

            ' A full last box moves focus to OK, so Enter or Space can submit at once.
            If ctlProdoctCode_6.Text.Trim.Length = 6 Then
                ctlBTN_Ok.Focus()
            ElseIf ctlProdoctCode_6.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = Keys.Back Then
                ctlProdoctCode_5.Focus()
                ctlProdoctCode_5.SelectionStart = ctlProdoctCode_5.Text.Length
            End If
            Update_Control()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Only Ctrl with no other modifier is handled; other keys pass through unchanged.
    ''' </summary>
    Private Sub dlgProductActivation_KeyDown(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim objTemp As Object
        Dim strTemp As String

        Try

            If vobjKeyEventArgs.Modifiers = Keys.Control Then
                Select Case vobjKeyEventArgs.KeyCode
                    Case Keys.C
                        ' Copies the code in the same dashed 36-character layout that paste
                        ' expects and the ini stores.
                        strTemp = ctlProdoctCode_1.Text & "-" & ctlProdoctCode_2.Text & "-" & ctlProdoctCode_3.Text & "-" & ctlProdoctCode_4.Text & "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text
                        Clipboard.SetDataObject(strTemp)
                    Case Keys.V
                        objTemp = Clipboard.GetText()
                        ' Pasted text is trimmed and upper-cased. Anything that is not exactly 36
                        ' characters long is ignored, leaving the boxes as they were.
                        strTemp = objTemp.ToString().Trim.ToUpper
                        If strTemp.Length = 36 Then
                            ' Mid is 1-based. Dashes sit at positions 9, 14, 19 and 24, so the
                            ' groups start at 1, 10, 15, 20 and 25. The 12-character last group is
                            ' split at 31 into the fifth and sixth boxes.
                            ctlProdoctCode_1.Text = Mid(strTemp, 1, 8)
                            ctlProdoctCode_2.Text = Mid(strTemp, 10, 4)
                            ctlProdoctCode_3.Text = Mid(strTemp, 15, 4)
                            ctlProdoctCode_4.Text = Mid(strTemp, 20, 4)
                            ctlProdoctCode_5.Text = Mid(strTemp, 25, 6)
                            ctlProdoctCode_6.Text = Mid(strTemp, 31, 6)
                        End If
                        ' Runs even when nothing was pasted, so Ctrl+V with an already full last
                        ' box still moves focus to OK.
                        If ctlProdoctCode_6.Text.Trim.Length = 6 Then
                            ctlBTN_Ok.Focus()
                        End If
                End Select
                ' Runs for any Ctrl combination, not only C and V.
                Update_Control()
            End If


        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Prefills the boxes from the code saved by an earlier attempt. A missing key reads as empty,
    ''' fails the length test and leaves the boxes blank.
    ''' </summary>
    Private Sub dlgProductActivation_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load

        Dim objINI As New INIFile
        objINI.mstrINIFileName = "App_Main.exe.ini"
        objINI.mstrINIFilePath = mobjApp.DirLocal
        Dim strProduct_GUID As String
        strProduct_GUID = objINI.Read("appsettings", "PRODUCT_GUID", "")
        If strProduct_GUID.Length = 36 Then
            ctlProdoctCode_1.Text = Mid(strProduct_GUID, 1, 8)
            ctlProdoctCode_2.Text = Mid(strProduct_GUID, 10, 4)
            ctlProdoctCode_3.Text = Mid(strProduct_GUID, 15, 4)
            ctlProdoctCode_4.Text = Mid(strProduct_GUID, 20, 4)
            ctlProdoctCode_5.Text = Mid(strProduct_GUID, 25, 6)
            ctlProdoctCode_6.Text = Mid(strProduct_GUID, 31, 6)
        End If

        ' Called even when nothing was loaded, so the trial panel and OK button start in a
        ' consistent state.
        Update_Control()

    End Sub

#Region "Main Processes"

    ''' <summary>
    ''' Returns the result of CheckForUpdates. The record is saved and registration is attempted
    ''' only when that check succeeds and a full-length code was entered.
    ''' </summary>
    Public Function Process_ActivateProduct() As Boolean

        Dim blnOverall As Boolean = False

        ' OK is not re-enabled here; it stays disabled until Update_Control runs again after a
        ' later edit.
        ctlBTN_Ok.Enabled = False

        'Replace "O" with "0" on all product code text boxes.
        ctlProdoctCode_1.Text = ctlProdoctCode_1.Text.Replace("O", "0")
        ' Repeats the replacement so the check is also normalised when this function is called
        ' without the OK handler.
        ctlProdoctCode_2.Text = ctlProdoctCode_2.Text.Replace("O", "0")
        ctlProdoctCode_3.Text = ctlProdoctCode_3.Text.Replace("O", "0")
        ctlProdoctCode_4.Text = ctlProdoctCode_4.Text.Replace("O", "0")
        ctlProdoctCode_5.Text = ctlProdoctCode_5.Text.Replace("O", "0")
        ctlProdoctCode_6.Text = ctlProdoctCode_6.Text.Replace("O", "0")

        mobjUpdater.mstrProduct_GUID = ctlProdoctCode_1.Text & "-" & ctlProdoctCode_2.Text & "-" & ctlProdoctCode_3.Text & "-" & ctlProdoctCode_4.Text & "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text
        ' A code that is not 36 characters long is cleared. CheckForUpdates still runs, but the
        ' save and registration below are skipped because the code is empty.
        If mobjUpdater.mstrProduct_GUID.Trim.Length <> 36 Then
            mobjUpdater.mstrProduct_GUID = ""
        End If

        'Get Product_Type
        Dim objINI As BS_BO_App_Main.INIFile
        objINI = New BS_BO_App_Main.INIFile
        objINI.mstrINIFileName = "App_Main.exe.ini"
        objINI.mstrINIFilePath = mobjApp.DirLocal
        ' If the ini has no product type, "1000" is used.
        mobjUpdater.mstrProduct_Type = objINI.Read("appsettings", "PRODUCT_TYPE", "1000")

        blnOverall = mobjUpdater.CheckForUpdates

        If blnOverall AndAlso (mobjUpdater.mstrProduct_GUID & "").Trim.Length > 0 Then
            'Save Product_Guid
            InfoSave(Me)

            ' Registration runs after InfoSave, so a user id returned by it is not part of the
            ' record saved by this call.
            If ctlRegister_Yes.Checked Then
                Process_RegisterUser()
            End If

        End If

        Return blnOverall

    End Function

    ''' <summary>
    ''' Copies the product details from the Updater into the Register object, always as a
    ''' non-purchase with the Updater's trial day count. It then executes the registration.
    ''' </summary>
    Public Sub Process_RegisterUser()

        mobjRegister.mbolProduct_Purchase = False
        mobjRegister.mintProduct_TrialNoDays = mobjUpdater.mintProduct_TrialNoDays
        mobjRegister.mstrProduct_GUID = mobjUpdater.mstrProduct_GUID
        mobjRegister.mstrProduct_Type = mobjUpdater.mstrProduct_Type
        mobjRegister.mstrWebSite_UserID = mobjUpdater.mstrWebSite_UserID

        mobjRegister.Execute()

        ' The user id returned by registration is copied back so the Updater holds the current
        ' value for later saves.
        mobjUpdater.mstrWebSite_UserID = mobjRegister.mstrWebSite_UserID

    End Sub

#End Region

#End Region

#Region "Custom Events"

    ''' <summary>
    ''' Each call overwrites the previous message, so only the last one posted before a failure is
    ''' shown. The tab argument is not used.
    ''' </summary>
    Protected Sub PostMessage(ByVal vobjSender As Object, ByVal vstrMessage As String, ByVal vintTab As Integer)
        mstrMessage = vstrMessage
    End Sub

#End Region

#Region "Control Functions"

    ''' <summary>
    ''' Works out two things. The trial panel is enabled only while all six boxes are blank after
    ''' trimming. OK is enabled when the trial label is visible and the trial option is checked, or
    ''' when every box holds its full length.
    ''' </summary>
    Protected Sub Update_Control()
        Dim blnRegisterVisible As Boolean = False
        Dim blnTrialVisible As Boolean = True

        'Control Registration Question
        If ctlProdoctCode_1.Text.Trim.Length > 0 Or _
            ctlProdoctCode_2.Text.Trim.Length > 0 Or _
            ctlProdoctCode_3.Text.Trim.Length > 0 Or _
            ctlProdoctCode_4.Text.Trim.Length > 0 Or _
            ctlProdoctCode_5.Text.Trim.Length > 0 Or _
            ctlProdoctCode_6.Text.Trim.Length > 0 Then
            ' Any character in any box, for example "A" in box three, disables the trial choice,
            ' since a code is being entered.
            blnTrialVisible = False
        End If
        ctlLabel_Trial.Enabled = blnTrialVisible
        ctlPanel_Trial.Enabled = blnTrialVisible

        If ctlLabel_Trial.Visible Then
            ' Checks Visible rather than Enabled, so a ticked trial option can still enable OK
            ' after the panel has been disabled by typing.
            blnRegisterVisible = ctlTrial_Yes.Checked
        End If

        'Control ok Button
        If ctlProdoctCode_1.Text.Trim.Length = 8 And _
            ctlProdoctCode_2.Text.Trim.Length = 4 And _
            ctlProdoctCode_3.Text.Trim.Length = 4 And _
            ctlProdoctCode_4.Text.Trim.Length = 4 And _
            ctlProdoctCode_5.Text.Trim.Length = 6 And _
            ctlProdoctCode_6.Text.Trim.Length = 6 Then
            ' Needs trimmed lengths of 8, 4, 4, 4, 6 and 6. For example, 8+4+4+4+6+5 characters
            ' leaves OK depending only on the trial option.
            blnRegisterVisible = True
        End If
        ctlBTN_Ok.Enabled = blnRegisterVisible

    End Sub

#End Region


End Class
