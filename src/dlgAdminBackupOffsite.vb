''' <summary>
''' Runs an offsite backup of the application database and keeps the local REGISTERED_PRODUCT record
''' in step with the product's subscription data. The Load handler reads the product GUID from
''' App_Main.exe.ini into mstrProduct_GUID, and every step of the backup keys on that GUID. OK calls
''' ProcessBackup, which calls ValidateProduct first. ValidateProduct refreshes the record through a
''' fresh Updater and InfoSave_ProductInfo, then requires a backup service value on the record. Only
''' then does ProcessBackup zip the database, upload the archive through Compression.FTPUpload and
''' report the result. Validation errors are reported inside ValidateProduct, while ProcessBackup
''' rethrows its own errors for the OK handler to report; InfoSave is a separate save path keyed on
''' mobjUpdater's GUID.
''' </summary>
Public Class dlgAdminBackupOffsite
    Inherits BS_CTRL_Base.Form

#Region "Class Variables"
    Public mobjRegister As BS_BO_App_Main.Register = New BS_BO_App_Main.Register
    ''' <summary>
    ''' InfoSave takes the GUID, GUID generation date, product type and website user ID from this
    ''' instance; the backup path uses mstrProduct_GUID and a separate Updater instead.
    ''' </summary>
    Public mobjUpdater As BS_BO_App_Main.Updater = New BS_BO_App_Main.Updater
    ''' <summary>
    ''' Set by the Load handler from appsettings/PRODUCT_GUID, or empty when the key is absent;
    ''' names the backup file and selects the record that is validated and saved.
    ''' </summary>
    Dim mstrProduct_GUID As String = ""
    Dim mstrMessage As String = ""
#End Region

#Region "Events"

    ''' <summary>
    ''' Rebuilds the record for mobjUpdater's GUID and writes it back. When a row exists, each
    ''' non-null column is carried over and each null column is passed as Nothing, because
    ''' unassigned Object locals stay Nothing. When no row exists, the registered, last-used and
    ''' install dates are set to the current time as yyyy-MM-dd HH:mm:ss text, and the other record
    ''' values are Nothing. The final InsertUpdate argument is True only in the no-row case.
    ''' </summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        Dim lblnUpdate As Boolean = False
        Dim lobjDATE_OS_REGISTERED As Object
        Dim lobjDATE_OS_LASTUSED As Object
        Dim lobjAPPLICATION_INSTALLED_DATE As Object
        Dim lobjAPPLICATION_STARTUPS_NOTIMES As Object
        Dim lobjAPPLICATION_FLAG_AUTODOWNLOAD As Object
        Dim lobjAPPLICATION_INSTALLED_NOTIMES As Object
        Dim lobjAPPLICATION_VERSION_CURRENT As Object
        Dim lobjAPPLICATION_VERSION_MOSTRECENT As Object
        Dim lobjTBL_REGISTERED_PRODUCT As New BS_DO_App_Main.TBL_REGISTERED_PRODUCT()
        Dim lobjRow_TBL_REGISTERED_PRODUCT As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow
        Dim lobjSERVICES_FLAG_BACKUP As Object
        Dim lobjSERVICES_FLAG_GIS As Object
        Dim lobjSERVICES_FLAG_SUPPORT As Object
        Dim lobjSERVICES_FLAG_SUPPORT_LEVEL As Object
        Dim lobjSERVICES_FLAG_UPDATE As Object
        Dim lobjSERVICES_FLAG_WEATHER As Object
        Dim lstrPhysicalAddress As Object
        Dim lobjUSER_FIRSTCONTACTED As Object
        Dim lobjUSER_LASTCONTACTED As Object
        Dim lobjUSER_NOSUPPORTHOURS_TOTAL As Object
        Dim lobjUSER_NOSUPPORTHOURS_USED As Object
        Dim lobjINIFILE As BS_BO_App_Main.INIFile

        'Get the table record
        lobjTBL_REGISTERED_PRODUCT.Populate(Me.mobjUpdater.mstrProduct_GUID)
        ' Only row 0 is read when Populate returns any rows.
        If lobjTBL_REGISTERED_PRODUCT.DataSet.Tables(0).Rows.Count > 0 Then
            lobjRow_TBL_REGISTERED_PRODUCT = lobjTBL_REGISTERED_PRODUCT.DataSet.Tables(0).Rows(0)

            ' An update will be performed.
            lblnUpdate = True

            'Get all of the current values (IF they exist)
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_CONTACTED_FIRSTNull Then _
                lobjDATE_OS_REGISTERED = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_CONTACTED_FIRST
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_CONTACTED_LASTNull Then _
                lobjDATE_OS_LASTUSED = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_CONTACTED_LAST
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_CONTACTED_NOTIMESNull Then _
                lobjAPPLICATION_STARTUPS_NOTIMES = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_CONTACTED_NOTIMES
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_FLAG_AUTODOWNLOADNull Then _
                lobjAPPLICATION_FLAG_AUTODOWNLOAD = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_FLAG_AUTODOWNLOAD
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_INSTALLED_DATENull Then _
                lobjAPPLICATION_INSTALLED_DATE = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_INSTALLED_DATE
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_INSTALLED_NOTIMESNull Then _
                lobjAPPLICATION_INSTALLED_NOTIMES = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_INSTALLED_NOTIMES
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_VERSION_CURRENTNull Then _
                lobjAPPLICATION_VERSION_CURRENT = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_VERSION_CURRENT
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsAPPLICATION_VERSION_MOSTRECENTNull Then _
                lobjAPPLICATION_VERSION_MOSTRECENT = lobjRow_TBL_REGISTERED_PRODUCT.APPLICATION_VERSION_MOSTRECENT
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_BACKUPNull Then _
                lobjSERVICES_FLAG_BACKUP = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_BACKUP
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_GISNull Then _
                lobjSERVICES_FLAG_GIS = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_GIS
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_SUPPORTNull Then _
                lobjSERVICES_FLAG_SUPPORT = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_SUPPORT
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_SUPPORT_LEVELNull Then _
                lobjSERVICES_FLAG_SUPPORT_LEVEL = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_SUPPORT
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_WEATHERNull Then _
                lobjSERVICES_FLAG_WEATHER = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_WEATHER
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_UPDATENull Then _
                lobjSERVICES_FLAG_UPDATE = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_UPDATE
            ' Fetched in both branches, so the stored physical address always comes from this
            ' computer rather than from the existing row.
            lstrPhysicalAddress = BS_BO_App_Main.Global.mobjApp.GetPhysicalAddress()
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsUSER_FIRSTCONTACTEDNull Then _
                lobjUSER_FIRSTCONTACTED = lobjRow_TBL_REGISTERED_PRODUCT.USER_FIRSTCONTACTED
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsUSER_LASTCONTACTEDNull Then _
                lobjUSER_LASTCONTACTED = lobjRow_TBL_REGISTERED_PRODUCT.USER_LASTCONTACTED
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsUSER_NOSUPPORTHOURS_TOTALNull Then _
                lobjUSER_NOSUPPORTHOURS_TOTAL = lobjRow_TBL_REGISTERED_PRODUCT.USER_NOSUPPORTHOURS_TOTAL
            If Not lobjRow_TBL_REGISTERED_PRODUCT.IsUSER_NOSUPPORTHOURS_USEDNull Then _
                lobjUSER_NOSUPPORTHOURS_USED = lobjRow_TBL_REGISTERED_PRODUCT.USER_NOSUPPORTHOURS_USED
        Else

            'Use the default values
            lobjDATE_OS_REGISTERED = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            lobjDATE_OS_LASTUSED = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            lobjAPPLICATION_INSTALLED_DATE = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            lstrPhysicalAddress = BS_BO_App_Main.Global.mobjApp.GetPhysicalAddress()
        End If

        'Insert/update the record
        lobjTBL_REGISTERED_PRODUCT.InsertUpdate( _
            Me.mobjUpdater.mstrProduct_GUID, _
            lobjAPPLICATION_FLAG_AUTODOWNLOAD, _
            lobjDATE_OS_REGISTERED, _
            lobjDATE_OS_LASTUSED, _
            lobjAPPLICATION_STARTUPS_NOTIMES, _
            lobjAPPLICATION_INSTALLED_DATE, _
            lobjAPPLICATION_INSTALLED_NOTIMES, _
            lobjAPPLICATION_VERSION_CURRENT, _
            lobjAPPLICATION_VERSION_MOSTRECENT, _
            Me.mobjUpdater.mstrPRODUCT_GUID_DATE_GENERATED, _
            Me.mobjUpdater.mstrProduct_Type, _
            lobjSERVICES_FLAG_BACKUP, _
            lobjSERVICES_FLAG_GIS, _
            lobjSERVICES_FLAG_SUPPORT, _
            lobjSERVICES_FLAG_SUPPORT_LEVEL, _
            lobjSERVICES_FLAG_UPDATE, _
            lobjSERVICES_FLAG_WEATHER, _
            System.Environment.MachineName(), _
            System.Environment.UserName(), _
            lstrPhysicalAddress, _
            System.Environment.OSVersion.ToString(), _
            Me.mobjUpdater.mstrWebSite_UserID, _
            lobjUSER_FIRSTCONTACTED, _
            lobjUSER_LASTCONTACTED, _
            lobjUSER_NOSUPPORTHOURS_TOTAL, _
            lobjUSER_NOSUPPORTHOURS_USED, _
            Not lblnUpdate)

        'Write the records key value in the configuration file
        lobjINIFILE = New BS_BO_App_Main.INIFile
        ' This is the same file, section and key the Load handler reads, so a later load of the
        ' dialog picks up this GUID.
        lobjINIFILE.mstrINIFileName = "App_Main.exe.ini"
        lobjINIFILE.mstrINIFilePath = BS_BO_App_Main.Global.mobjApp.DirLocal()
        lobjINIFILE.Write("appsettings", "PRODUCT_GUID", Me.mobjUpdater.mstrProduct_GUID)
    End Sub

    ''' <summary>
    ''' If Close throws, the error is reported and Close is attempted a second time.
    ''' </summary>
    Private Sub ctlBTN_Cancel_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Cancel.Click
        Try
            MyBase.Close()
        Catch lobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
            MyBase.Close()
        Finally
        End Try
    End Sub

    Private Sub ctlBTN_Ok_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlBTN_Ok.Click
        Try
            ' Cancel is set first so that an exception from ProcessBackup leaves Cancel in place.
            ' OK is set whenever ProcessBackup returns without throwing, because its Boolean
            ' result is not checked, so a False return after failed validation still sets OK.
            Me.DialogResult = DialogResult.Cancel
            ProcessBackup()
            Me.DialogResult = DialogResult.OK

        Catch lobjWebException As System.Net.WebException
            ' A failed host-name lookup is reported as a missing internet connection; the message
            ' keeps the same [INPUTERROR] prefix that ValidateProduct uses. Any other WebException
            ' status is passed on unchanged.
            If lobjWebException.Status = Net.WebExceptionStatus.NameResolutionFailure Then
                BS_BO_App_Main.Global.mobjApp.HandleError(New Exception("[INPUTERROR]This product requires an internet connection to perform an offsite backup."), Me)
            Else
                BS_BO_App_Main.Global.mobjApp.HandleError(lobjWebException, Me)
            End If

        Catch lobjException As Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' This must run before OK is clicked, since ValidateProduct, InfoSave_ProductInfo and
    ''' ProcessBackup all use mstrProduct_GUID. A missing key yields an empty string, which is then
    ''' passed to Populate and used in the file name as is.
    ''' </summary>
    Private Sub dlgAdminBackupOffsite_Load(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
        Dim lobjINIFILE As BS_BO_App_Main.INIFile

        'Get the record key value in the configuration file
        lobjINIFILE = New BS_BO_App_Main.INIFile()
        lobjINIFILE.mstrINIFileName = "App_Main.exe.ini"
        lobjINIFILE.mstrINIFilePath = BS_BO_App_Main.Global.mobjApp.DirLocal
        Me.mstrProduct_GUID = lobjINIFILE.Read("appsettings", "PRODUCT_GUID", "")

    End Sub

    ''' <summary>
    ''' Stores values already fetched by Updater.UpdateProductInfo under mstrProduct_GUID.
    ''' lblnUpdate is fixed at True, so the last InsertUpdate argument is always False whether or
    ''' not a row exists. The array must reach index 26; ValidateProduct passes one with 28 slots (0
    ''' to 27).
    ''' </summary>
    Public Sub InfoSave_ProductInfo(ByVal vobjValues As String())

        Dim lblnUpdate As Boolean = True
        Dim lobjDATE_OS_REGISTERED As Object
        Dim lobjDATE_OS_LASTUSED As Object
        Dim lobjAPPLICATION_STARTUPS_NOTIMES As Object
        Dim lobjAPPLICATION_FLAG_AUTODOWNLOAD As Object
        Dim lobjAPPLICATION_INSTALLED_DATE As Object
        Dim lobjAPPLICATION_INSTALLED_NOTIMES As Object
        Dim lobjAPPLICATION_VERSION_CURRENT As Object
        Dim lobjAPPLICATION_VERSION_MOSTRECENT As Object
        Dim lobjTBL_REGISTERED_PRODUCT As New BS_DO_App_Main.TBL_REGISTERED_PRODUCT()
        Dim lobjValue_8 As Object
        Dim lobjPRODUCT_GUID_DATE_GENERATED As Object
        Dim lobjValue_10 As Object
        Dim lobjPRODUCT_TYPE As Object
        Dim lobjSERVICES_FLAG_BACKUP As Object
        Dim lobjSERVICES_FLAG_GIS As Object
        Dim lobjSERVICES_FLAG_SUPPORT As Object
        Dim lobjSERVICES_FLAG_SUPPORT_LEVEL As Object
        Dim lobjSERVICES_FLAG_UPDATE As Object
        Dim lobjSERVICES_FLAG_WEATHER As Object
        Dim lstrPhysicalAddress As Object
        Dim lobjUSER_FIRSTCONTACTED As Object
        Dim lobjWEBSITE_USERID As Object
        Dim lobjUSER_LASTCONTACTED As Object
        Dim lobjUSER_NOSUPPORTHOURS_TOTAL As Object
        Dim lobjUSER_NOSUPPORTHOURS_USED As Object
        Dim lobjINIFILE As BS_BO_App_Main.INIFile

        'Get each REGISTERED_PRODUCT column value.
        lobjDATE_OS_REGISTERED = vobjValues(0)
        lobjDATE_OS_LASTUSED = vobjValues(1)
        lobjAPPLICATION_STARTUPS_NOTIMES = vobjValues(2)
        ' The array order differs from InsertUpdate's argument order. For example, index 3 (the
        ' auto-download flag) goes in second, right after the GUID and ahead of the dates at
        ' indexes 0 and 1.
        lobjAPPLICATION_FLAG_AUTODOWNLOAD = vobjValues(3)
        lobjAPPLICATION_INSTALLED_DATE = vobjValues(4)
        lobjAPPLICATION_INSTALLED_NOTIMES = vobjValues(5)
        lobjAPPLICATION_VERSION_CURRENT = vobjValues(6)
        lobjAPPLICATION_VERSION_MOSTRECENT = vobjValues(7)
        lobjValue_8 = vobjValues(8)
        ' Indexes 9 and 11 supply the GUID generation date and product type, which InfoSave takes
        ' from mobjUpdater instead.
        lobjPRODUCT_GUID_DATE_GENERATED = vobjValues(9)
        lobjValue_10 = vobjValues(10)
        lobjPRODUCT_TYPE = vobjValues(11)
        lobjSERVICES_FLAG_BACKUP = vobjValues(12)
        lobjSERVICES_FLAG_GIS = vobjValues(13)
        lobjSERVICES_FLAG_SUPPORT = vobjValues(14)
        lobjSERVICES_FLAG_SUPPORT_LEVEL = vobjValues(15)
        lobjSERVICES_FLAG_UPDATE = vobjValues(16)
        lobjSERVICES_FLAG_WEATHER = vobjValues(17)
        ' Positions 18 to 21 are not read. The machine name, user name, physical address and OS
        ' version passed to InsertUpdate all come from this computer.
        lstrPhysicalAddress = BS_BO_App_Main.Global.mobjApp.GetPhysicalAddress()
        lobjUSER_FIRSTCONTACTED = vobjValues(22)
        ' Index 23 sits between the two contact dates in the array but is passed to InsertUpdate
        ' after the OS version and before index 22.
        lobjWEBSITE_USERID = vobjValues(23)
        lobjUSER_LASTCONTACTED = vobjValues(24)
        lobjUSER_NOSUPPORTHOURS_TOTAL = vobjValues(25)
        lobjUSER_NOSUPPORTHOURS_USED = vobjValues(26)

        'Insert/update the record
        lobjTBL_REGISTERED_PRODUCT.InsertUpdate( _
            Me.mstrProduct_GUID, _
            lobjAPPLICATION_FLAG_AUTODOWNLOAD, _
            lobjDATE_OS_REGISTERED, _
            lobjDATE_OS_LASTUSED, _
            lobjAPPLICATION_STARTUPS_NOTIMES, _
            lobjAPPLICATION_INSTALLED_DATE, _
            lobjAPPLICATION_INSTALLED_NOTIMES, _
            lobjAPPLICATION_VERSION_CURRENT, _
            lobjAPPLICATION_VERSION_MOSTRECENT, _
            lobjPRODUCT_GUID_DATE_GENERATED, _
            lobjPRODUCT_TYPE, _
            lobjSERVICES_FLAG_BACKUP, _
            lobjSERVICES_FLAG_GIS, _
            lobjSERVICES_FLAG_SUPPORT, _
            lobjSERVICES_FLAG_SUPPORT_LEVEL, _
            lobjSERVICES_FLAG_UPDATE, _
            lobjSERVICES_FLAG_WEATHER, _
            System.Environment.MachineName(), _
            System.Environment.UserName, _
            lstrPhysicalAddress, _
            System.Environment.OSVersion.ToString(), _
            lobjWEBSITE_USERID, _
            lobjUSER_FIRSTCONTACTED, _
            lobjUSER_LASTCONTACTED, _
            lobjUSER_NOSUPPORTHOURS_TOTAL, _
            lobjUSER_NOSUPPORTHOURS_USED, _
            Not lblnUpdate)

        'Write the records key value in the configuration file
        lobjINIFILE = New BS_BO_App_Main.INIFile
        lobjINIFILE.mstrINIFileName = "App_Main.exe.ini"
        lobjINIFILE.mstrINIFilePath = BS_BO_App_Main.Global.mobjApp.DirLocal()
        ' The GUID is written back under the key the Load handler reads, keeping the INI file and
        ' the saved record on the same GUID.
        lobjINIFILE.Write("appsettings", "PRODUCT_GUID", Me.mstrProduct_GUID)
    End Sub

    ''' <summary>
    ''' Returns True only after the archive has been uploaded. It returns False with no message of
    ''' its own when validation fails, because ValidateProduct has already reported the problem. Any
    ''' exception closes a visible progress form and is rethrown to the caller.
    ''' </summary>
    Public Function ProcessBackup() As Boolean
        Dim lblnReturnValue As Boolean = False
        Dim lfrmProgIndForm As New BS_COMM_DIALOGS.DlgProgressIndicator()
        Try
            Dim lstrFileName_ZIP As String
            Dim lstrFileName_BAK As String
            Dim lobjCompression As BS_BO_App_Main.Compression
            Dim lstrMessage As String

            'Disable the OK button
            Me.ctlBTN_Ok.Enabled = False

            'Validate the product, this includes updating the subscription info and
            'checking to see if the services flag is ON (customer has paid for this service).
            If ValidateProduct() Then
                ' Reached only when ValidateProduct returned True, meaning the record exists and
                ' has a non-null backup service value.
                lfrmProgIndForm.ctlMessageInfo.Text = "Please wait while creating backup file."
                lfrmProgIndForm.TopMost = True
                lfrmProgIndForm.ctlAuto.Enabled = True
                lfrmProgIndForm.Show()

                'Backup database
                lobjCompression = New BS_BO_App_Main.Compression
                ' The name follows the pattern DirLocal\RENROVEX-<GUID>-yyyyMMdd-HHmmss.bak, which
                ' makes each backup name unique down to the second. File.Copy without overwrite
                ' throws if a file with that name already exists.
                lstrFileName_BAK = BS_BO_App_Main.Global.mobjApp.DirLocal() & "\RENROVEX-" & Me.mstrProduct_GUID & "-" & System.DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".bak"

                'Copy the database
                If Me.ctlTrial_Yes.Checked Then
                    ' With ctlTrial_Yes checked, the BUCKSPY.db file in DirDatabase is copied and
                    ' zipped here. Otherwise Admin.Export writes the backup and supplies its own
                    ' archive path.
                    System.IO.File.Copy(BS_BO_App_Main.Global.mobjApp.DirDatabase & "\BUCKSPY.db", lstrFileName_BAK)
                    ' The name is cut at its last dot. For example, ...\RENROVEX-g-<stamp>.bak
                    ' becomes ...\RENROVEX-g-<stamp>; ".zip" is added for the Zip call and kept in
                    ' the variable only if the archive exists.
                    lstrFileName_ZIP = lstrFileName_BAK.Substring(0, lstrFileName_BAK.LastIndexOf("."))
                    Dim lobjFiles(1) As String
                    lobjFiles(0) = lstrFileName_BAK
                    ' A full collection followed by WaitForPendingFinalizers lets objects awaiting
                    ' finalization release any file handles they hold before the copy is read and
                    ' deleted.
                    System.GC.Collect(System.GC.MaxGeneration)
                    System.GC.WaitForPendingFinalizers()
                    lobjCompression.Zip(lstrFileName_ZIP & ".zip", lobjFiles, True, "")
                    System.IO.File.Delete(lstrFileName_BAK)
                    ' If no archive was produced, the variable keeps the extensionless name. The
                    ' File.Exists test below then looks for that name, and when nothing is there
                    ' the "not created" message is shown.
                    If System.IO.File.Exists(lstrFileName_ZIP & ".zip") Then
                        lstrFileName_ZIP = lstrFileName_ZIP & ".zip"
                    End If
                Else
                    Dim lobjAdmin As Admin
                    lobjAdmin = New Admin
                    lobjAdmin.mstrFileName = lstrFileName_BAK
                    ' Admin.Export uses mstrFileName as its output name, and mstrFileName_ZIP is
                    ' read afterwards as the file to upload.
                    lobjAdmin.Export()
                    lstrFileName_ZIP = lobjAdmin.mstrFileName_ZIP
                End If

                'Close the progress indicator form
                lfrmProgIndForm.Close()
                ' The first progress form is released before any upload starts, and a new one is
                ' created only if there is a file to send.
                lfrmProgIndForm = Nothing

                'Copy the offsite compressed backup file to the host server
                If System.IO.File.Exists(lstrFileName_ZIP) Then
                    lfrmProgIndForm = New BS_COMM_DIALOGS.DlgProgressIndicator
                    lstrMessage = "The following file was created as a backup of the RenroVex database and was sent to the RenroVex website:" & _
                        System.Environment.NewLine & System.Environment.NewLine & lstrFileName_ZIP
                    lfrmProgIndForm.ctlMessageInfo.Text = "Please wait while sending file to website."
                    lfrmProgIndForm.Show()
                    ' lobjCompression was created before the branch, so it is available here
                    ' whichever way the archive was made.
                    lobjCompression.FTPUpload(lstrFileName_ZIP, False)
                    lobjCompression = Nothing
                    lfrmProgIndForm.Close()
                    ' Success is recorded before the local archive is deleted, so a failed delete
                    ' is swallowed and does not change the result.
                    lblnReturnValue = True
                    Try
                        System.IO.File.Delete(lstrFileName_ZIP)
                    Catch
                    End Try
                Else
                    lstrMessage = "The backup file was not created!"
                End If
                ' Shown on both outcomes, with either the uploaded file's path or the failure
                ' text.
                MsgBox(lstrMessage, MsgBoxStyle.Information, BS_BO_App_Main.Global.mobjApp.ApplicationTitle)
            End If
        Catch lobjException As Exception
            If lfrmProgIndForm.Visible Then
                lfrmProgIndForm.Close()
            End If
            ' The OK button reports the error: a name that cannot be resolved as a missing connection.
            Throw
        Finally
            ' Because the Catch rethrows, this value only reaches the caller on a normal exit.
            ProcessBackup = lblnReturnValue
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the record for mstrProduct_GUID exists and its SERVICES_FLAG_BACKUP column
    ''' is non-null. The record is refreshed from UpdateProductInfo first, whenever that call
    ''' succeeds. Every failure is reported here and turned into False rather than rethrown.
    ''' </summary>
    Public Function ValidateProduct() As Boolean
        Dim lstrValidationMessage As String
        Dim lblnReturnValue As Boolean = False
        Dim lfrmProgIndForm As New BS_COMM_DIALOGS.DlgProgressIndicator
        Try
            Dim lobjTBL_REGISTERED_PRODUCT As BS_DO_App_Main.TBL_REGISTERED_PRODUCT
            Dim lobjRow_TBL_REGISTERED_PRODUCT As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow
            ' An upper bound of 27 gives 28 slots, which covers index 26, the highest one
            ' InfoSave_ProductInfo reads.
            Dim lstrValues(27) As String
            Dim lobjDATA_DELIVERY_FLAG_DVD As Object

            'Show the progress indicator form
            lfrmProgIndForm.ctlMessageInfo.Text = "Please wait while contacting www.trailcam-services.example."
            lfrmProgIndForm.TopMost = True
            lfrmProgIndForm.ctlAuto.Enabled = True
            lfrmProgIndForm.Show()

            'Get the product info and as well as the activation (if need be).
            Dim lobjUpdater As New BS_BO_App_Main.Updater
            ' A new Updater, not mobjUpdater, carries the GUID loaded from the INI file.
            lobjUpdater.mstrProduct_GUID = Me.mstrProduct_GUID
            ' The fetched values are saved only on a True return. Otherwise the existing record is
            ' checked as it stands.
            If lobjUpdater.UpdateProductInfo(lstrValues) Then
                Call InfoSave_ProductInfo(lstrValues)
            End If

            'Close the progress indicator form
            lfrmProgIndForm.Close()

            'Query the product to see if they have a valid BACKUP service
            ' This is set by the subscription service (not the end user.  the service flags update routine sets this)
            lobjTBL_REGISTERED_PRODUCT = New BS_DO_App_Main.TBL_REGISTERED_PRODUCT
            ' The record is queried again so that the check sees any values just written by
            ' InfoSave_ProductInfo.
            lobjTBL_REGISTERED_PRODUCT.Populate(Me.mstrProduct_GUID)
            If lobjTBL_REGISTERED_PRODUCT.DataSet.Tables(0).Rows.Count > 0 Then
                lobjRow_TBL_REGISTERED_PRODUCT = lobjTBL_REGISTERED_PRODUCT.DataSet.Tables(0).Rows(0)
                ' Any non-null value passes the check; the value itself is only copied into a
                ' local.
                If Not lobjRow_TBL_REGISTERED_PRODUCT.IsSERVICES_FLAG_BACKUPNull Then
                    lobjDATA_DELIVERY_FLAG_DVD = lobjRow_TBL_REGISTERED_PRODUCT.SERVICES_FLAG_BACKUP
                    lblnReturnValue = True
                Else
                    lstrValidationMessage = "[INPUTERROR]You have not subscribed to this service." & System.Environment.NewLine & _
                        System.Environment.NewLine & _
                        System.Environment.NewLine & _
                        "If you would like to subscribe to this service please visit the www.trailcam-services.example website."
                End If
            Else
                lstrValidationMessage = "Unable to find product record for " & Me.mstrProduct_GUID & "'."
            End If
            ' VB string comparison treats an unassigned (Nothing) string as equal to "", so the
            ' passing path skips the throw.
            If lstrValidationMessage <> "" Then
                Throw New Exception(lstrValidationMessage)
            End If
        Catch lobjException As Exception
            If lfrmProgIndForm.Visible Then
                lfrmProgIndForm.Close()
            End If
            ' Any exception raised in this method, including one from UpdateProductInfo, ends here
            ' with the main form as owner. Such exceptions never reach the OK handler's
            ' WebException branch.
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, BS_BO_App_Main.Global.mobjApp.mobjFormMain)
        Finally
            ' Set in Finally, so the function returns False whenever the True assignment was not
            ' reached.
            ValidateProduct = lblnReturnValue
        End Try
    End Function

#End Region

End Class
