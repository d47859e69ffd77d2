Imports System.Net
''' <summary>
''' Modal form where the user types a 36-character product code into six boxes and activates it.
''' Each key press re-checks the box lengths to move focus and to enable OK. On OK, the code is
''' written to the local INI file and passed to mobjUpdater. On success, the product record is saved
''' through InfoSave. Status text raised by mobjRegister and mobjUpdater lands in mstrMessage and
''' becomes the failure message.
''' </summary>
Public Class dlgProductPurchase
    Inherits BS_CTRL_Base.Form

#Region "  Class Level Declarations  "

    ''' <summary>
    ''' Created with the form and public, so a caller can read or set its product GUID before the
    ''' form loads. dlgProductPurchase_Load splits that GUID into the six boxes, and InfoSave uses
    ''' it to look up the existing record.
    ''' </summary>
    Public mobjRegister As New BS_BO_App_Main.Register
    ''' <summary>
    ''' Carries the GUID assembled by Process_ActivateProduct plus the product type and website user
    ''' ID. InfoSave later writes all three into the record and the INI file.
    ''' </summary>
    Public mobjUpdater As New BS_BO_App_Main.Updater
    ''' <summary>
    ''' Holds only the most recent text raised by either business object. The OK handler shows it
    ''' instead of the generic failure text whenever it is not empty.
    ''' </summary>
    Private mstrMessage As String = ""

#End Region

#Region "  Constructor  "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Both objects report through the same handler, so whichever raised PostMessage last
        ' decides the text in mstrMessage.
        AddHandler mobjRegister.PostMessage, AddressOf PostMessage
        AddHandler mobjUpdater.PostMessage, AddressOf PostMessage
    End Sub

#End Region

#Region "  Writes Info to INI Files  "
    ''' <summary>
    ''' Merges any stored registered-product row with current machine details and writes it back
    ''' through InsertUpdate. The GUID is then recorded in the INI file. The record is looked up by
    ''' mobjRegister's GUID but written under mobjUpdater's GUID and product type. Called from
    ''' Process_ActivateProduct and Process_RegisterUser only after a non-blank GUID was kept.
    ''' </summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        Dim mobjRegisteredProduct As New BS_DO_App_Main.TBL_REGISTERED_PRODUCT
        ' Becomes True only when a stored row is found; its negation is the final InsertUpdate
        ' argument, so that argument is True only for a product with no row yet.
        Dim mblnExists As Boolean = False
        ' These locals are declared without a type, so they are Object and start as Nothing. Any
        ' column left null in the stored row is therefore passed to InsertUpdate as Nothing rather
        ' than as a typed default.
        Dim mdtmAPPLICATION_CONTACTED_FIRST
        Dim mlngAPPLICATION_CONTACTED_LAST
        Dim mblnAPPLICATION_CONTACTED_NOTIMES
        Dim mlngAPPLICATION_FLAG_AUTODOWNLOAD
        Dim mstrAPPLICATION_INSTALLED_DATE
        Dim mintAPPLICATION_INSTALLED_NOTIMES
        Dim mstrAPPLICATION_VERSION_CURRENT
        Dim mstrAPPLICATION_VERSION_MOSTRECENT

        Dim vblnSERVICES_FLAG_BACKUP
        Dim vblnSERVICES_FLAG_GIS
        Dim vblnSERVICES_FLAG_SUPPORT
        Dim vlngSERVICES_FLAG_SUPPORT_LEVEL
        Dim vblnSERVICES_FLAG_UPDATE
        Dim vblnSERVICES_FLAG_WEATHER

        Dim vstrPhysicalAddress

        Dim vlngUSER_FIRSTCONTACTED
        Dim vlngUSER_LASTCONTACTED
        Dim vstrUSER_NOSUPPORTHOURS_TOTAL
        Dim vstrUSER_NOSUPPORTHOURS_USED

        ' Loads the record keyed by the GUID the form was opened with. An empty GUID simply yields
        ' no rows and takes the default branch.
        mobjRegisteredProduct.Populate(mobjRegister.mstrProduct_GUID)
        If mobjRegisteredProduct.DataSet.Tables(0).Rows.Count > 0 Then

            ' Only the first row is read; any further rows for the same GUID are ignored.
            Dim mrowList As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow = CType(mobjRegisteredProduct.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow)

            mblnExists = True

            ' Each column is copied only when its Is...Null check is False, because reading a null
            ' column from a typed row throws. A null column keeps the local at Nothing.
            If Not mrowList.IsAPPLICATION_CONTACTED_FIRSTNull Then mdtmAPPLICATION_CONTACTED_FIRST = mrowList.APPLICATION_CONTACTED_FIRST
            If Not mrowList.IsAPPLICATION_CONTACTED_LASTNull Then mlngAPPLICATION_CONTACTED_LAST = mrowList.APPLICATION_CONTACTED_LAST
            If Not mrowList.IsAPPLICATION_CONTACTED_NOTIMESNull Then mblnAPPLICATION_CONTACTED_NOTIMES = mrowList.APPLICATION_CONTACTED_NOTIMES
            If Not mrowList.IsAPPLICATION_FLAG_AUTODOWNLOADNull Then mlngAPPLICATION_FLAG_AUTODOWNLOAD = mrowList.APPLICATION_FLAG_AUTODOWNLOAD
            If Not mrowList.IsAPPLICATION_INSTALLED_DATENull Then mstrAPPLICATION_INSTALLED_DATE = mrowList.APPLICATION_INSTALLED_DATE
            If Not mrowList.IsAPPLICATION_INSTALLED_NOTIMESNull Then mintAPPLICATION_INSTALLED_NOTIMES = mrowList.APPLICATION_INSTALLED_NOTIMES
            If Not mrowList.IsAPPLICATION_VERSION_CURRENTNull Then mstrAPPLICATION_VERSION_CURRENT = mrowList.APPLICATION_VERSION_CURRENT
            If Not mrowList.IsAPPLICATION_VERSION_MOSTRECENTNull Then mstrAPPLICATION_VERSION_MOSTRECENT = mrowList.APPLICATION_VERSION_MOSTRECENT

            If Not mrowList.IsSERVICES_FLAG_BACKUPNull Then vblnSERVICES_FLAG_BACKUP = mrowList.SERVICES_FLAG_BACKUP
            If Not mrowList.IsSERVICES_FLAG_GISNull Then vblnSERVICES_FLAG_GIS = mrowList.SERVICES_FLAG_GIS
            If Not mrowList.IsSERVICES_FLAG_SUPPORTNull Then vblnSERVICES_FLAG_SUPPORT = mrowList.SERVICES_FLAG_SUPPORT
            If Not mrowList.IsSERVICES_FLAG_SUPPORT_LEVELNull Then vlngSERVICES_FLAG_SUPPORT_LEVEL = mrowList.SERVICES_FLAG_SUPPORT_LEVEL
            If Not mrowList.IsSERVICES_FLAG_WEATHERNull Then vblnSERVICES_FLAG_WEATHER = mrowList.SERVICES_FLAG_WEATHER
            If Not mrowList.IsSERVICES_FLAG_UPDATENull Then vblnSERVICES_FLAG_UPDATE = mrowList.SERVICES_FLAG_UPDATE

            ' The physical address is always taken fresh from the current machine, never from the
            ' stored row, so moving the product to another machine records the new address.
            vstrPhysicalAddress = BS_BO_App_Main.Global.mobjApp.GetPhysicalAddress()

            If Not mrowList.IsUSER_FIRSTCONTACTEDNull Then vlngUSER_FIRSTCONTACTED = mrowList.USER_FIRSTCONTACTED
            If Not mrowList.IsUSER_LASTCONTACTEDNull Then vlngUSER_LASTCONTACTED = mrowList.USER_LASTCONTACTED
            If Not mrowList.IsUSER_NOSUPPORTHOURS_TOTALNull Then vstrUSER_NOSUPPORTHOURS_TOTAL = mrowList.USER_NOSUPPORTHOURS_TOTAL
            If Not mrowList.IsUSER_NOSUPPORTHOURS_USEDNull Then vstrUSER_NOSUPPORTHOURS_USED = mrowList.USER_NOSUPPORTHOURS_USED

        Else
            'Default Values
            mdtmAPPLICATION_CONTACTED_FIRST = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
            ' With no stored row, the first-contact, last-contact and install fields all get the
            ' current time as a "yyyy-MM-dd HH:mm:ss" string, for example "2024-03-05 14:07:09".
            ' Counters, flags and versions stay Nothing.
            mlngAPPLICATION_CONTACTED_LAST = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
            mstrAPPLICATION_INSTALLED_DATE = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
            vstrPhysicalAddress = BS_BO_App_Main.Global.mobjApp.GetPhysicalAddress()

        End If

        'Insert/Update Product
        mobjRegisteredProduct.InsertUpdate(mobjUpdater.mstrProduct_GUID, _
                                            mlngAPPLICATION_FLAG_AUTODOWNLOAD, _
                                            mdtmAPPLICATION_CONTACTED_FIRST, _
                                            mlngAPPLICATION_CONTACTED_LAST, _
                                            mblnAPPLICATION_CONTACTED_NOTIMES, _
                                            mstrAPPLICATION_INSTALLED_DATE, _
                                            mintAPPLICATION_INSTALLED_NOTIMES, _
                                            mstrAPPLICATION_VERSION_CURRENT, _
                                            mstrAPPLICATION_VERSION_MOSTRECENT, _
                                            "", _
                                            mobjUpdater.mstrProduct_Type, _
                                            vblnSERVICES_FLAG_BACKUP, _
                                            vblnSERVICES_FLAG_GIS, _
                                            vblnSERVICES_FLAG_SUPPORT, _
                                            vlngSERVICES_FLAG_SUPPORT_LEVEL, _
                                            vblnSERVICES_FLAG_UPDATE, _
                                            vblnSERVICES_FLAG_WEATHER, _
                                            Environment.MachineName, _
                                            Environment.UserName, _
                                            vstrPhysicalAddress, _
                                            Environment.OSVersion.ToString(), _
                                            mobjUpdater.mstrWebSite_UserID, _
                                            vlngUSER_FIRSTCONTACTED, _
                                            vlngUSER_LASTCONTACTED, _
                                            vstrUSER_NOSUPPORTHOURS_TOTAL, _
                                            vstrUSER_NOSUPPORTHOURS_USED, _
                                            Not mblnExists)

        'Update INI File
        Dim mobjINIFile As New BS_BO_App_Main.INIFile
        ' The file is located in the application's local directory under a fixed name. The OK
        ' handler and Process_ActivateProduct build the same INIFile settings.
        mobjINIFile.mstrINIFileName = "App_Main.exe.ini"
        mobjINIFile.mstrINIFilePath = BS_BO_App_Main.Global.mobjApp.DirLocal
        ' Overwrites the PRODUCT_GUID entry that the OK handler already wrote, this time with the
        ' updater's GUID. That value is empty when the typed code was not 36 characters.
        mobjINIFile.Write("appsettings", "PRODUCT_GUID", mobjUpdater.mstrProduct_GUID)


    End Sub
#End Region

#Region "  Events  "

#Region "  Windows Controls  "

    Private Sub ctlBTN_Cancel_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Cancel.Click
        Try

            ' Closing without setting DialogResult leaves the form's result as Cancel, the value a
            ' modal form returns when it is closed this way.
            Me.Close()

        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
            ' Closes even after an error so that Cancel can never leave the user stuck in the
            ' dialog.
            Me.Close()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Normalises the typed code, saves it, and runs activation behind a progress window. On
    ''' success it closes with OK, shows a notice and opens the registration page in a browser;
    ''' otherwise it shows the failure text. Network name-resolution failures are turned into a
    ''' message asking for an internet connection.
    ''' </summary>
    Private Sub ctlBTN_Ok_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Ok.Click
        Dim mobjProgress As New BS_COMM_DIALOGS.DlgProgressIndicator
        Try


            ' Each letter O becomes the digit 0 because hexadecimal GUID text has no letter O, so
            ' a user who misreads a zero still produces a usable code. Process_ActivateProduct
            ' repeats this replacement.
            ctlProdoctCode_1.Text = ctlProdoctCode_1.Text.Replace("O", "0")
            ctlProdoctCode_2.Text = ctlProdoctCode_2.Text.Replace("O", "0")
            ctlProdoctCode_3.Text = ctlProdoctCode_3.Text.Replace("O", "0")
            ctlProdoctCode_4.Text = ctlProdoctCode_4.Text.Replace("O", "0")
            ctlProdoctCode_5.Text = ctlProdoctCode_5.Text.Replace("O", "0")
            ctlProdoctCode_6.Text = ctlProdoctCode_6.Text.Replace("O", "0")

            ' The six boxes rebuild the 8-4-4-4-12 GUID layout. Boxes 5 and 6 each hold six
            ' characters and are joined without a hyphen to form the last 12-character group.
            Dim strGUID As String = ctlProdoctCode_1.Text & _
                          "-" & ctlProdoctCode_2.Text & _
                          "-" & ctlProdoctCode_3.Text & _
                          "-" & ctlProdoctCode_4.Text & _
                          "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text

            Dim mobjINIFile As New BS_BO_App_Main.INIFile
            mobjINIFile.mstrINIFileName = "App_Main.exe.ini"
            mobjINIFile.mstrINIFilePath = BS_BO_App_Main.Global.mobjApp.DirLocal
            ' The code is written to the INI file before activation is tried, so it is saved even
            ' if activation fails or throws.
            mobjINIFile.Write("appsettings", "PRODUCT_GUID", strGUID)

            ' Cancel is set first so that every path except a successful activation leaves the
            ' dialog with a Cancel result.
            Me.DialogResult = DialogResult.Cancel
            mobjProgress.ctlMessageInfo.Text = "Please wait while contacting www.vendor.example."
            mobjProgress.TopMost = True
            mobjProgress.ctlAuto.Enabled = True
            ' Show, not ShowDialog, is used so this handler keeps running while the indicator is
            ' displayed. The indicator is closed again on every path, including both Catch blocks.
            mobjProgress.Show()

            ' Runs synchronously on the UI thread; the progress window stays visible until it
            ' returns.
            If Process_ActivateProduct() Then
                Me.DialogResult = DialogResult.OK
                ' Me.Close returns control here, so the notice and browser below still open after
                ' the dialog closes.
                Me.Close()

                Dim mstrNotice As String = "To stay updated with the latest information from Renrovex Technologies and to " & Environment.NewLine & _
                                  "gain access to the members only section of our website please fill out the " & Environment.NewLine & _
                                  "following registation form." & Environment.NewLine & Environment.NewLine & _
                                  "Thank you."
                MsgBox(mstrNotice, , BS_BO_App_Main.Global.mobjApp.ApplicationTitle)


                ' Starts a separate browser through COM interop and leaves it running. Nothing
                ' here waits for the registration page to be filled in.
                Dim mobjIE As New Interop.SHDocVw.InternetExplorer
                mobjIE.Visible = True
                mobjIE.Navigate("http://www.vendor.example/Login/tabid/56/ctl/Register/Default.aspx")

            Else
                Dim mstrFailed As String
                ' The text last raised through PostMessage takes priority; the fixed message is
                ' used only when nothing has been posted.
                If mstrMessage.Length > 0 Then
                    mstrFailed = mstrMessage
                Else
                    mstrFailed = "Product activation FAILED."
                End If
                MsgBox(mstrFailed, , BS_BO_App_Main.Global.mobjApp.ApplicationTitle)
            End If

            ' Reached on both the success and the failure branch; an exception skips it and the
            ' Catch blocks close the indicator instead.
            mobjProgress.Close()


        Catch mobjException As Net.WebException
            If mobjProgress.Visible Then mobjProgress.Close()
            ' Only a DNS failure gets the friendlier message, since it is the usual sign of no
            ' connection. Every other web error goes to HandleError unchanged.
            If mobjException.Status = WebExceptionStatus.NameResolutionFailure Then
                BS_BO_App_Main.Global.mobjApp.HandleError(New Exception("[INPUTERROR]This product requires an internet connection to activate."), Me)
            Else
                BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
            End If
        Catch mobjException As Exception
            If mobjProgress.Visible Then mobjProgress.Close()
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try

    End Sub

    Private Sub ctlBTN_Purchase_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Purchase.Click
        Try

            Dim mobjIE As New Interop.SHDocVw.InternetExplorer
            mobjIE.Visible = True
            ' Opens the shop page in a new browser window; the dialog stays open and nothing here
            ' changes its state.
            mobjIE.Navigate("http://www.vendor.example/Shop/tabid/77/Default.aspx")

        Catch mobjException As Net.WebException
            If mobjException.Status = WebExceptionStatus.NameResolutionFailure Then
                BS_BO_App_Main.Global.mobjApp.HandleError(New Exception("[INPUTERROR]This product requires an internet connection to activate."), Me)
            Else
                BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
            End If
        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try

    End Sub

    Private Sub ctlProdoctCode_1_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_1.KeyUp
        Try

            ' Box 1 takes eight characters; reaching that length moves focus on. Box 1 has no
            ' backspace branch because there is no box before it.
            If ctlProdoctCode_1.Text.Trim.Length = 8 Then ctlProdoctCode_2.Focus()


            ' Runs on every key release so that the OK button follows the current lengths even
            ' when focus does not move.
            Update_Control()

        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub ctlProdoctCode_2_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_2.KeyUp
        Try

            If ctlProdoctCode_2.Text.Trim.Length = 4 Then
                ctlProdoctCode_3.Focus()
            ElseIf ctlProdoctCode_2.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = 8 Then 'Backspace
                ctlProdoctCode_1.Focus()
                ctlProdoctCode_1.SelectionStart = ctlProdoctCode_1.Text.Length
            End If

            Update_Control()

        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub ctlProdoctCode_3_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_3.KeyUp
        Try

            ' Boxes 2 to 4 each take four characters, matching the middle GUID groups.
            If ctlProdoctCode_3.Text.Trim.Length = 4 Then
                ctlProdoctCode_4.Focus()
            ElseIf ctlProdoctCode_3.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = 8 Then 'Backspace
                ctlProdoctCode_2.Focus()
                ctlProdoctCode_2.SelectionStart = ctlProdoctCode_2.Text.Length
            End If

            Update_Control()
        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlProdoctCode_4_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_4.KeyUp
        Try

            If ctlProdoctCode_4.Text.Trim.Length = 4 Then
                ctlProdoctCode_5.Focus()
            ElseIf ctlProdoctCode_4.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = 8 Then 'Backspace
                ctlProdoctCode_3.Focus()
                ctlProdoctCode_3.SelectionStart = ctlProdoctCode_3.Text.Length
            End If

            Update_Control()

        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub ctlProdoctCode_5_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_5.KeyUp
        Try

            ' Boxes 5 and 6 take six characters each; together they hold the final 12-character
            ' GUID group.
            If ctlProdoctCode_5.Text.Trim.Length = 6 Then
                ctlProdoctCode_6.Focus()
            ElseIf ctlProdoctCode_5.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = 8 Then 'Backspace 
                ctlProdoctCode_4.Focus()
                ctlProdoctCode_4.SelectionStart = ctlProdoctCode_4.Text.Length
            End If

            Update_Control()
        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub ctlProdoctCode_6_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles ctlProdoctCode_6.KeyUp
        Try

            If ctlProdoctCode_6.Text.Trim.Length = 6 Then
                ' A full last box moves focus to OK, so Enter can submit once Update_Control has
                ' enabled it.
                ctlBTN_Ok.Focus()
            ElseIf ctlProdoctCode_6.Text.Trim.Length = 0 And vobjKeyEventArgs.KeyCode = 8 Then 'Backspace 
                ctlProdoctCode_5.Focus()
                ctlProdoctCode_5.SelectionStart = ctlProdoctCode_5.Text.Length
            End If


            Update_Control()

        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Handles Ctrl+C and Ctrl+V for the whole code at once rather than box by box. Update_Control
    ''' runs for any Ctrl combination, not only these two.
    ''' </summary>
    Private Sub dlgProductPurchase_KeyDown(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim moData As Object
            Dim mstrGUID As String

            If vobjKeyEventArgs.Modifiers = Keys.Control Then
                Select Case vobjKeyEventArgs.KeyCode
                    Case Keys.C
                        ' Copies the code in the same hyphenated layout that Ctrl+V and
                        ' dlgProductPurchase_Load can split again.
                        mstrGUID = ctlProdoctCode_1.Text & "-" & ctlProdoctCode_2.Text & "-" & ctlProdoctCode_3.Text & "-" & ctlProdoctCode_4.Text & "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text
                        Clipboard.SetDataObject(mstrGUID)

                    Case Keys.V
                        moData = Clipboard.GetDataObject()
                        ' Appending "" turns a missing text format, which makes CStr return
                        ' Nothing, into an empty string, so non-text clipboard data falls through
                        ' the length check and leaves the boxes unchanged.
                        mstrGUID = (CStr(moData.GetData(DataFormats.Text)) & "").Trim.ToUpper

                        ' Only a 36-character string is split. Mid is 1-based, so 1-8, 10-13,
                        ' 15-18 and 20-23 skip the hyphens at 9, 14, 19 and 24. The final group,
                        ' 25-36, is split into 25-30 and 31-36 for boxes 5 and 6.
                        If mstrGUID.Length = 36 Then
                            ctlProdoctCode_1.Text = Mid(mstrGUID, 1, 8)
                            ctlProdoctCode_2.Text = Mid(mstrGUID, 10, 4)
                            ctlProdoctCode_3.Text = Mid(mstrGUID, 15, 4)
                            ctlProdoctCode_4.Text = Mid(mstrGUID, 20, 4)
                            ctlProdoctCode_5.Text = Mid(mstrGUID, 25, 6)
                            ctlProdoctCode_6.Text = Mid(mstrGUID, 31, 6)
                        End If
                        ' Sits outside the length check, so focus also moves to OK when box 6 was
                        ' already full before an invalid paste.
                        If ctlProdoctCode_6.Text.Trim.Length = 6 Then
                            ctlBTN_Ok.Focus()
                        End If
                End Select
                Update_Control()
            End If


        Catch mobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(mobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub dlgProductPurchase_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
        Dim mstrGUID As String = mobjRegister.mstrProduct_GUID
        ' The boxes are filled only from a GUID of exactly 36 characters; any other length leaves
        ' them as the designer set them.
        If mstrGUID.Length = 36 Then
            ctlProdoctCode_1.Text = Mid(mstrGUID, 1, 8)
            ctlProdoctCode_2.Text = Mid(mstrGUID, 10, 4)
            ctlProdoctCode_3.Text = Mid(mstrGUID, 15, 4)
            ctlProdoctCode_4.Text = Mid(mstrGUID, 20, 4)
            ctlProdoctCode_5.Text = Mid(mstrGUID, 25, 6)
            ctlProdoctCode_6.Text = Mid(mstrGUID, 31, 6)
        End If
    End Sub

#End Region

#End Region

#Region "  Methods  "
    Protected Sub PostMessage(ByVal vobjSender As Object, ByVal vstrMessage As String, ByVal vintTab As Integer)
        ' Keeps the text only; the sender and tab number are ignored.
        mstrMessage = vstrMessage
    End Sub
    ''' <summary>
    ''' Normalises and assembles the code into mobjUpdater, loads the product type from the INI file
    ''' and runs CheckForUpdates. The OK button is disabled here and is re-enabled by Update_Control
    ''' on the next key press in a code box.
    ''' </summary>
    Public Function Process_ActivateProduct() As Boolean
        Dim mblnReturn As Boolean = False


        ctlBTN_Ok.Enabled = False


        ctlProdoctCode_1.Text = ctlProdoctCode_1.Text.Replace("O", "0")
        ctlProdoctCode_2.Text = ctlProdoctCode_2.Text.Replace("O", "0")
        ctlProdoctCode_3.Text = ctlProdoctCode_3.Text.Replace("O", "0")
        ctlProdoctCode_4.Text = ctlProdoctCode_4.Text.Replace("O", "0")
        ctlProdoctCode_5.Text = ctlProdoctCode_5.Text.Replace("O", "0")
        ctlProdoctCode_6.Text = ctlProdoctCode_6.Text.Replace("O", "0")

        mobjUpdater.mstrProduct_GUID = ctlProdoctCode_1.Text & _
                                                   "-" & ctlProdoctCode_2.Text & _
                                                   "-" & ctlProdoctCode_3.Text & _
                                                   "-" & ctlProdoctCode_4.Text & _
                                                   "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text

        ' With all boxes full, the code is 8+4+4+4+6+6 = 32 characters plus four hyphens = 36. Any
        ' shorter or longer result blanks the GUID, which also stops InfoSave from running below.
        If mobjUpdater.mstrProduct_GUID.Trim.Length <> 36 Then mobjUpdater.mstrProduct_GUID = ""

        Dim mobjINIFile As New BS_BO_App_Main.INIFile
        mobjINIFile.mstrINIFileName = "App_Main.exe.ini"
        mobjINIFile.mstrINIFilePath = BS_BO_App_Main.Global.mobjApp.DirLocal
        ' The product type comes from the PRODUCT_TYPE key, with "1000" passed as the default
        ' argument.
        mobjUpdater.mstrProduct_Type = mobjINIFile.Read("appsettings", "PRODUCT_TYPE", "1000")


        mblnReturn = mobjUpdater.CheckForUpdates


        ' When the GUID survived the length check, the record is saved and True is returned
        ' whatever CheckForUpdates reported. A blank GUID returns CheckForUpdates' own result.
        If mobjUpdater.mstrProduct_GUID.Trim.Length > 0 Then
            InfoSave(Me)
            mblnReturn = True
        End If

        Return mblnReturn
    End Function
    ''' <summary>
    ''' Same assembly steps as Process_ActivateProduct, but the code goes to mobjRegister with the
    ''' purchase flag set before Execute runs. It decides whether to save by mobjUpdater's GUID, not
    ''' by mobjRegister's.
    ''' </summary>
    Public Function Process_RegisterUser() As Boolean
        Dim mblnReturn As Boolean = False
        Dim strGUID As String

        ' Disables Purchase; no code shown here enables it again.
        ctlBTN_Purchase.Enabled = False
        mobjRegister.mbolProduct_Purchase = True

        ctlProdoctCode_1.Text = ctlProdoctCode_1.Text.Replace("O", "0")
        ctlProdoctCode_2.Text = ctlProdoctCode_2.Text.Replace("O", "0")
        ctlProdoctCode_3.Text = ctlProdoctCode_3.Text.Replace("O", "0")
        ctlProdoctCode_4.Text = ctlProdoctCode_4.Text.Replace("O", "0")
        ctlProdoctCode_5.Text = ctlProdoctCode_5.Text.Replace("O", "0")
        ctlProdoctCode_6.Text = ctlProdoctCode_6.Text.Replace("O", "0")

        mobjRegister.mstrProduct_GUID = ctlProdoctCode_1.Text & _
                                                   "-" & ctlProdoctCode_2.Text & _
                                                   "-" & ctlProdoctCode_3.Text & _
                                                   "-" & ctlProdoctCode_4.Text & _
                                                   "-" & ctlProdoctCode_5.Text & ctlProdoctCode_6.Text

        If mobjRegister.mstrProduct_GUID.Trim.Length <> 36 Then mobjRegister.mstrProduct_GUID = ""

        mblnReturn = mobjRegister.Execute

        ' Appending "" guards against a GUID that was never set, so Trim works on an empty string
        ' rather than on Nothing.
        strGUID = mobjUpdater.mstrProduct_GUID & ""
        If strGUID.Trim.Length > 0 Then
            InfoSave(Me)
            mblnReturn = True
        End If

        Return mblnReturn
    End Function

    ''' <summary>
    ''' OK is enabled only when all six boxes have exactly the lengths 8, 4, 4, 4, 6 and 6 after
    ''' trimming, the same layout that gives a 36-character code. Boxes are checked by length only,
    ''' not by which characters they contain.
    ''' </summary>
    Protected Sub Update_Control()
        Dim mblnEnabled As Boolean = False
        If ctlProdoctCode_1.Text.Trim.Length = 8 And _
            ctlProdoctCode_2.Text.Trim.Length = 4 And _
            ctlProdoctCode_3.Text.Trim.Length = 4 And _
            ctlProdoctCode_4.Text.Trim.Length = 4 And _
            ctlProdoctCode_5.Text.Trim.Length = 6 And _
            ctlProdoctCode_6.Text.Trim.Length = 6 Then mblnEnabled = True

        ctlBTN_Ok.Enabled = mblnEnabled

    End Sub

#End Region

End Class
