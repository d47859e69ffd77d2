' Main MDI parent window. The constructor picks a local data directory, attaches the menu bars in
' a fixed order, and can set a background image from an embedded resource. Load shows the splash
' dialog, runs the setup and database steps, and then chooses between the activation dialog and
' the purchase dialog. Product registration state lives in string fields: InfoRefresh_AppData
' fills them from the INI file's GUID plus the registered-product tables, and InfoSave_AppData
' writes them back to both. CheckForProductActivation and CheckForProductPurchase read only those
' fields, so their answers mean something only after InfoRefresh has run. A timer tick shows a
' background-update message in the status bar, and Closed releases the shared connection and
' application globals.
Option Explicit On 
Option Strict On

Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports BS_BO_App_Main

Public Class mdpMain

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		Dim lstrDirectory As String
		lstrDirectory = "C:\RenroVex"
		' If the fixed local directory exists it becomes DirLocal. Otherwise the parent of the
		' startup folder is used, so a startup path ending in \Main\bin gives the folder ending in
		' \Main. Load repeats this same choice.
		If Directory.Exists(lstrDirectory) Then
			[Global].mobjApp.DirLocal = lstrDirectory
		Else
			[Global].mobjApp.DirLocal = Application.StartupPath.Substring(0, Application.StartupPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
		End If
		' lstrDirectory is used as the INI file location below, so it must hold the final DirLocal
		' rather than only the fixed path.
		lstrDirectory = [Global].mobjApp.DirLocal

		' Initialize the parent form for the menubars
		mobjMenuBar_Edit = New MenuBar_Edit
		mobjMenuBar_Forms = New MenuBar_Forms
		mobjMenuBar_Program = New MenuBar_Program
		mobjMenuBar_Wildlife = New MenuBar_Wildlife
		mobjMenuBar_Window = New MenuBar_Window

		' Every bar gets this form as its parent before any bar is added to ctlMainMenu.
		mobjMenuBar_Edit.mobjParentForm = Me
		mobjMenuBar_Forms.mobjParentForm = Me
		mobjMenuBar_Program.mobjParentForm = Me
		mobjMenuBar_Wildlife.mobjParentForm = Me
		mobjMenuBar_Window.mobjParentForm = Me

		'Wildlife Deer - Harvests Addition
		mobjMenuBar_Program.AddMenuItem(ctlMainMenu, 0)
		' Positions 0 to 3 fix the order of the top-level menus, and Edit then goes in at 1, after
		' Program. The Help menu is added later in Load without a position.
		mobjMenuBar_Wildlife.AddMenuItem(ctlMainMenu, 1)

		mobjMenuBar_Forms.AddMenuItem(ctlMainMenu, 2)
		mobjMenuBar_Window.AddMenuItem(ctlMainMenu, 3)
		mobjMenuBar_Edit.AddMenuItem(ctlMainMenu, 1)

		' Set which background picture will be shown
		Dim lobjINIFile As New INIFile
		lobjINIFile.mstrINIFileName = "App_Main.exe.ini"
		lobjINIFile.mstrINIFilePath = lstrDirectory

		' App_Main.exe.ini
		'[appsettings]
		'DATABASE_SERVER_NAME=:
		'DATABASE_DATABASE_NAME=:
		'DATABASE_SERVER_USER=:
		'DATABASE_SERVER_PASSWORD=:
		'APPLICATION_DEFAULTBACKGROUND=TRUE
		'PRODUCT_GUID=

		' read the default background from the INI file, default is TRUE
		Dim lstrDefaultBackground As String
		' A missing key gives TRUE, which leaves the designer background untouched. Only a value
		' that CBool reads as False loads the embedded picture. A non-empty value that CBool
		' cannot convert throws here, inside the constructor.
		lstrDefaultBackground = lobjINIFile.Read("appsettings", "APPLICATION_DEFAULTBACKGROUND", "TRUE")
		If lstrDefaultBackground <> "" AndAlso _
		   Not CBool(lstrDefaultBackground) Then
			' Load from the resources
			Dim lassMyAssembly As Assembly
			Dim lstrmImages As Stream
			Dim lbmpBackground As Bitmap
			lassMyAssembly = Assembly.GetExecutingAssembly()
			lstrmImages = lassMyAssembly.GetManifestResourceStream("App_Main.RenroVex logo REV copy.gif")
			If lstrmImages Is Nothing = False Then
				lbmpBackground = New Bitmap(lstrmImages)
			End If
			' The light grey back colour and the bottom-right, unstretched placement apply even
			' when the resource stream was not found.
			ctlMdiClientController.BackColor = Color.LightGray
			ctlMdiClientController.Image = lbmpBackground
			ctlMdiClientController.StretchImage = False
			ctlMdiClientController.ImageAlign = ContentAlignment.BottomRight
		End If
	End Sub

	''' <summary>
	''' The menu bar instances are public fields. The Help bar stays Nothing until Load creates it.
	''' </summary>
	Public mobjMenuBar_Edit As MenuBar_Edit
	Public mobjMenuBar_Forms As MenuBar_Forms
	Public mobjMenuBar_Help As BS_CO_Help.MenuBar
	Public mobjMenuBar_Program As MenuBar_Program
	Public mobjMenuBar_Wildlife As MenuBar_Wildlife
	Public mobjMenuBar_Window As MenuBar_Window

	''' <summary>
	''' True only while the Ctrl key is held down on this form: KeyDown sets it and KeyUp clears it.
	''' It is public so other code can read it.
	''' </summary>
	Public mbolEnabled_MenuItemsHidden As Boolean = False

	''' <summary>
	''' Registration values are kept as strings, with empty meaning unknown, so the checks below use
	''' IsDate and IsNumeric before converting. InfoRefresh_AppData, InfoRefresh_ProductType and the
	''' two dialogs fill them.
	''' </summary>
	Private mstrProduct_DateTime As String = ""
	Private mstrProduct_DB_Version As String = ""
	Private mstrProduct_GUID As String = ""
	Private mstrProduct_Trial_NoDays As String = ""
	Private mstrProduct_Type As String = ""
	Private mstrWebSite_UserID As String = ""

#Region " Terminal Menu Item Events "

	''' <summary>
	''' Each tick rebuilds the left status panel text from scratch. The Finally always writes it, so
	''' a swallowed exception still leaves whatever text was built before the failure.
	''' </summary>
	Private Sub ctlCheckForUpdate_Tick(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlCheckForUpdate.Tick
		' Static keeps the dot counter across ticks.
		Static lintCounter As Int32 = 0
		Dim lstrStatusBar As String = ""

		Try
			Dim lobjConfig As XmlDocument
			Dim lobjNode As XmlNode
			Dim lstrAppLaunchMode As String
			Dim lintI As Integer

			lobjConfig = New XmlDocument

			If File.Exists([Global].mobjApp.DirLocal & "\BuckSpy.config") Then
				lobjConfig.Load([Global].mobjApp.DirLocal & "\BuckSpy.config")
				lobjNode = lobjConfig.SelectSingleNode("//AppLaunchMode")
				If Not lobjNode Is Nothing Then
					lstrAppLaunchMode = lobjNode.InnerText
					' The launch-mode match ignores case and surrounding spaces.
					If lstrAppLaunchMode.Trim.ToUpper = "PROCESS" Then
						' the INI file records when the background update started
						Dim lobjINIFile As New INIFile
						lobjINIFile.mstrINIFileName = "App_Main.exe.ini"
						lobjINIFile.mstrINIFilePath = [Global].mobjApp.DirLocal
						Dim lstrUPDATE_START As String
						' read the last update we did from the INI file [section UPDATE]
						lstrUPDATE_START = lobjINIFile.Read("UPDATE", "START", "")
						' The start time is written only once. While the INI already holds a
						' parseable date it is kept, so later ticks do not reset it.
						If Not IsDate(lstrUPDATE_START) Then
							' set the value when we start the update 
							lstrUPDATE_START = DateTime.Now.ToString
							lobjINIFile.Write("UPDATE", "START", lstrUPDATE_START)
						End If
						' The dots cycle from one to five. Counter 0 gives one dot and counter 4
						' gives five; the counter then becomes 5 and is reset to 0 on the next
						' tick.
						If lintCounter > 4 Then
							lintCounter = 0
						End If
						lstrStatusBar = "An update is being processed in the background "
						For lintI = 0 To lintCounter
							lstrStatusBar = lstrStatusBar & "."
						Next
						lintCounter = lintCounter + 1
					End If
				End If
			End If

			'If the update directory does not exist then there is no update to be had, once the files are
			'moved into place, or scanned, then the update directory should be deleted
			If Directory.Exists([Global].mobjApp.DirLocal & "\AppUpdate") = False Then

				' Without the update directory the message is cleared, even if the config says an
				' update is being processed.
				lstrStatusBar = ""

			End If

		Catch ex As Exception

		Finally
			' update the panel
			ctlStatusBarPanel_Left.Text = lstrStatusBar
		End Try

	End Sub

#End Region

#Region " Form Events "

	Private Sub mdpMain_Activated(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Activated
		Try


		Catch ex As Exception
			[Global].mobjApp.HandleError(ex, Me)
		Finally
		End Try
	End Sub

	Private Sub mdpMain_Closed(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Closed
		Try
			' The database connection is closed before the globals are dropped, because after that
			' nothing here can reach it.
			If Not [Global].mobjConnection Is Nothing AndAlso _
			   Not [Global].mobjConnection.Database Is Nothing Then
				[Global].mobjConnection.Database.ConnectionClose()

			End If


			If Not [Global].mobjApp Is Nothing Then
				[Global].mobjApp.mobjFormMain = Nothing

			End If
			' Both shared globals are set to Nothing and a collection is forced, so any code
			' running after close must not rely on them.
			[Global].mobjApp = Nothing
			[Global].mobjConnection = Nothing

			GC.Collect()
		Catch ex As Exception
			[Global].mobjApp.HandleError(ex, Me)
		Finally
		End Try
	End Sub

	Private Sub mdpMain_KeyDown(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Try
			' Only the Ctrl key itself changes the flag; other keys, even with Ctrl held, leave it
			' as it is.
			If vobjKeyEventArgs.KeyValue = Keys.ControlKey Then
				mbolEnabled_MenuItemsHidden = True

			End If

		Catch ex As Exception
			[Global].mobjApp.HandleError(ex, Me)
		Finally
		End Try
	End Sub

	Private Sub mdpMain_KeyUp(ByVal vobjSender As Object, ByVal vobjKeyEventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		Try
			If vobjKeyEventArgs.KeyValue = Keys.ControlKey Then
				mbolEnabled_MenuItemsHidden = False

			End If

		Catch ex As Exception
			[Global].mobjApp.HandleError(ex, Me)
		Finally
		End Try
	End Sub

	Private Sub mdpMain_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
		Try
			' DirStartup is the parent of the startup folder, computed the same way as the
			' DirLocal fallback.
			[Global].mobjApp.DirStartup = Application.StartupPath.Substring(0, Application.StartupPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
			Dim lstrDirectory As String
			lstrDirectory = "C:\RenroVex"
			' DirLocal is chosen again with the same rule as in the constructor.
			If Directory.Exists(lstrDirectory) Then
				[Global].mobjApp.DirLocal = lstrDirectory
			Else
				[Global].mobjApp.DirLocal = Application.StartupPath.Substring(0, Application.StartupPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
			End If

			' When another instance is reported open, this form closes before the splash, the
			' setup or any database work.
			If StartModule.IsApplicationOpen Then
				Me.Close()
				Exit Sub

			End If

			Try
				Cursor.Current = Cursors.WaitCursor

				' Show the splash screen. This form will be used as owner of the other forms later
				Dim lfrmSplash As New dlgSplash
				lfrmSplash.ShowDialog(Me) '2.1.3.72 - changed to show dialog it gets around a problem in loading subsequent files

				' The global main-form reference is set only after the splash dialog returns.
				[Global].mobjApp.mobjFormMain = Me

				' The Help bar is created only once; the Nothing check keeps a repeated Load from
				' adding a second Help menu.
				If mobjMenuBar_Help Is Nothing Then
					mobjMenuBar_Help = New BS_CO_Help.MenuBar
					mobjMenuBar_Help.mobjParentForm = Me
					mobjMenuBar_Help.AddMenuItem(Me.ctlMainMenu)
				End If

				' This MUST be done LAST
				SetupConfigFile()
				SetupDBConnection()
				SetupGlobalAppValues()

				' Database update and clean-up run after the connection and global values are set
				' up. InfoRefresh then reads the database version and the registration, which the
				' activation and purchase checks depend on.
				Call Execute_UpdateDatabase()

				Call Execute_CleanUp()

				InfoRefresh(Me)

				' take away the journal menu items if there are no journals
				Call DisableMenuItems()

				Cursor.Current = Cursors.Default

				' Activation takes priority: the purchase check is made only when a GUID is
				' already known, so at most one dialog is shown per load.
				If Me.CheckForProductActivation() Then
					Me.DisplayProductActivation()

				ElseIf Me.CheckForProductPurchase() Then
					Me.DisplayProductPurchase()

				End If

			Catch ex As Exception
				' Any failure in the setup sequence, including an unknown product type from
				' InfoRefresh_ProductType, disables the program and wildlife menu items with LOAD
				' FAILURE. A failure while disabling them is reported separately.
				Cursor.Current = Cursors.Default

				[Global].mobjApp.HandleError(ex, Me)
				Try
					mobjMenuBar_Program.DisableMenuItems("LOAD FAILURE")
					mobjMenuBar_Wildlife.DisableMenuItems("LOAD FAILURE")
				Catch ex1 As Exception
					[Global].mobjApp.HandleError(ex1, Me)
				End Try
			End Try

		Catch ex As Exception
			[Global].mobjApp.HandleError(ex, Me)

		Finally
		End Try
	End Sub

	''' <summary>
	''' True when no GUID was loaded, either because the INI file had none or because no
	''' registered-product row matched it.
	''' </summary>
	Private Function CheckForProductActivation() As Boolean
		Dim lbolReturn As Boolean
		lbolReturn = False

		If mstrProduct_GUID.Length = 0 Then lbolReturn = True

		Return lbolReturn
	End Function

	''' <summary>
	''' True only when all three values parse and the product type is a trial type whose period has
	''' run out.
	''' </summary>
	Private Function CheckForProductPurchase() As Boolean
		Dim lbolReturn As Boolean
		lbolReturn = False

		' First check to see if we have any information relating to a PURCHASE
		' date, type and number of trial days
		If IsDate(mstrProduct_DateTime) And _
		   IsNumeric(mstrProduct_Type) And _
		   IsNumeric(mstrProduct_Trial_NoDays) Then
			' Only TRIAL versions (product types below 2000) can expire, so check
			' the product type together with the trial period
			' Product Types:
			'   333 - Professional TRIAL
			' 1,001 - MACRo 1 User TRIAL
			' 1,999 - special version that is constantly PRO TRIAL
			If CInt(mstrProduct_Type) < 2000 And _
			   DateDiff(DateInterval.Day, CDate(mstrProduct_DateTime), CDate(Date.Now), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1 > CInt(mstrProduct_Trial_NoDays) Then
				' The install day counts as day one. Installed today gives 0 + 1 = 1, which is not
				' over a 1-day trial; installed ten days ago gives 11, which is over a 7-day
				' trial. Types of 2000 or more never return True.
				lbolReturn = True

			End If
		End If

		Return lbolReturn
	End Function

	''' <summary>
	''' Friend, so other code can run it again after journals change. It either disables or
	''' re-enables the items, depending on the current data.
	''' </summary>
	Friend Sub DisableMenuItems()
		' Check to see if it has any journals, if not disable the menu items
		Dim lclsDO_APP_JOURNAL As BS_DO_App_Main.TBL_APP_JOURNAL
		' DataView to control the deleted records
		Dim ldvFilter As DataView
		Dim lblnThereNOJournal As Boolean
		lclsDO_APP_JOURNAL = New BS_DO_App_Main.TBL_APP_JOURNAL()
		lclsDO_APP_JOURNAL.Populate(System.DBNull.Value)
		ldvFilter = New DataView(lclsDO_APP_JOURNAL.DataSet.APP_JOURNAL)
		' OriginalRows leaves out rows that were added but not yet saved, so only journals already
		' in the data count.
		ldvFilter.RowStateFilter = DataViewRowState.OriginalRows

		' Filter
		ldvFilter.RowFilter = "JOURNAL_ID > 0"

		lblnThereNOJournal = False
		' Any journal with a positive id passes the filter. Zero matches disables the journal
		' items in both bars.
		If ldvFilter.Count <= 0 Then lblnThereNOJournal = True

		If lblnThereNOJournal Then
			' NO JOURNAL - disable the journal menu items
			mobjMenuBar_Program.DisableMenuItems("NO JOURNALS")
			mobjMenuBar_Wildlife.DisableMenuItems("NO JOURNALS")

		Else
			' There are JOURNALS - re-enable the journal menu items
			mobjMenuBar_Program.DisableMenuItems("ENABLE")
			mobjMenuBar_Wildlife.DisableMenuItems("ENABLE")

		End If

	End Sub

	''' <summary>
	''' On OK, the dialog's updater supplies the GUID, type, trial length and user id, and the
	''' purchase date is set to now. The values are then saved and reloaded from the store.
	''' </summary>
	Private Sub DisplayProductActivation()
		Dim lfrmOptions As New dlgProductActivation()

		If lfrmOptions.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
			' If the form was canceled, the app cannot be used without its
			' product guid, so the journal menu items are disabled.
			Try
				' This is for the case when you ADVANCED then you cancel the
				' registration, then you put the password in, again disabled
				' journal stuff.
				mobjMenuBar_Program.DisableMenuItems("LOAD FAILURE")
				mobjMenuBar_Wildlife.DisableMenuItems("LOAD FAILURE")

			Catch ex As System.Exception

			Finally
			End Try

		Else
			mstrProduct_GUID = lfrmOptions.mobjUpdater.mstrProduct_GUID
			mstrProduct_Type = lfrmOptions.mobjUpdater.mstrProduct_Type
			mstrProduct_Trial_NoDays = lfrmOptions.mobjUpdater.mintProduct_TrialNoDays.ToString
			' The sortable yyyy-MM-dd HH:mm:ss form still passes IsDate and CDate in
			' CheckForProductPurchase.
			mstrProduct_DateTime = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
			mstrWebSite_UserID = lfrmOptions.mobjUpdater.mstrWebSite_UserID

			InfoSave(Me)

			' Reloading replaces these values with what the registered-product row holds. For an
			' existing row, the install date from the database remains rather than now.
			InfoRefresh_AppData()

		End If
	End Sub

	''' <summary>
	''' Same flow as DisplayProductActivation but with the purchase dialog. It is Friend so it can
	''' be called from outside this form.
	''' </summary>
	Friend Sub DisplayProductPurchase()
		Dim lfrmOptions As New dlgProductPurchase()

		If lfrmOptions.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
			' If the form was canceled, the app cannot be used without its
			' product guid, so the journal menu items are disabled.
			Try
				' This is for the case when you ADVANCED then you cancel the
				' registration, then you put the password in, again disabled
				' journal stuff.
				mobjMenuBar_Program.DisableMenuItems("LOAD FAILURE")
				mobjMenuBar_Wildlife.DisableMenuItems("LOAD FAILURE")

			Catch ex As System.Exception

			Finally
			End Try

		Else
			mstrProduct_GUID = lfrmOptions.mobjUpdater.mstrProduct_GUID
			mstrProduct_Type = lfrmOptions.mobjUpdater.mstrProduct_Type
			mstrProduct_Trial_NoDays = lfrmOptions.mobjUpdater.mintProduct_TrialNoDays.ToString
			mstrProduct_DateTime = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
			mstrWebSite_UserID = lfrmOptions.mobjUpdater.mstrWebSite_UserID

			InfoSave(Me)

			InfoRefresh_AppData()
		End If

	End Sub

#End Region

	' Writen and used to check if threads are still executing during design time
	Public Sub DummyFunctionUsedToCheckForThreads()

	End Sub

	''' <summary>
	''' Loads PRODUCT_DB_VERSION into its field, leaving the field unchanged if the key is absent,
	''' and then loads the registration values.
	''' </summary>
	Overrides Sub InfoRefresh(ByVal vobjSender As Object)
		InfoRefresh_DatabaseData("PRODUCT_DB_VERSION", mstrProduct_DB_Version)
		InfoRefresh_AppData()

	End Sub

	Sub InfoRefresh_AppData()
		Dim lobjINIFile As New INIFile
		Dim lstrProduct_GUID As String

		' by first reading the GUID from the INI file, we can access the registered
		' product information in the database
		lobjINIFile.mstrINIFileName = "App_Main.exe.ini"
		lobjINIFile.mstrINIFilePath = [Global].mobjApp.DirLocal
		lstrProduct_GUID = lobjINIFile.Read("appsettings", "PRODUCT_GUID", "")

		Dim lclsDO_REGISTERED_PRODUCT As BS_DO_App_Main.TBL_REGISTERED_PRODUCT
		Dim lclsDO_DS_REGISTERED_PRODUCT As BS_DO_App_Main.DS_REGISTERED_PRODUCT
		lclsDO_REGISTERED_PRODUCT = New BS_DO_App_Main.TBL_REGISTERED_PRODUCT
		lclsDO_DS_REGISTERED_PRODUCT = New BS_DO_App_Main.DS_REGISTERED_PRODUCT

		' With no GUID in the INI file nothing is read, and every registration field keeps its
		' previous value.
		If lstrProduct_GUID.Length > 0 Then
			lclsDO_REGISTERED_PRODUCT.Populate(lstrProduct_GUID)

			If lclsDO_REGISTERED_PRODUCT.DataSet.Tables(0).Rows.Count > 0 Then
				Dim lrowDS_REGISTERED_PRODUCT As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow

				' The GUID field is set only when a matching row exists, which is what
				' CheckForProductActivation tests.
				mstrProduct_GUID = lstrProduct_GUID

				lrowDS_REGISTERED_PRODUCT = DirectCast(lclsDO_REGISTERED_PRODUCT.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow)

				mstrProduct_Type = lrowDS_REGISTERED_PRODUCT.PRODUCT_TYPE_ID.ToString
				If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_INSTALLED_DATENull Then
					mstrProduct_DateTime = lrowDS_REGISTERED_PRODUCT.APPLICATION_INSTALLED_DATE.ToString
				End If

				If Not lrowDS_REGISTERED_PRODUCT.IsUSER_IDNull Then
					mstrWebSite_UserID = lrowDS_REGISTERED_PRODUCT.USER_ID.ToString
				End If
				' The install date reaches the global app object only if it parses as a date.
				If IsDate(mstrProduct_DateTime) Then
					[Global].mobjApp.PRODUCT_DATETIME = CDate(mstrProduct_DateTime)
				End If

				' This may throw for an unknown product type, which stops the refresh after the
				' fields above have been set.
				InfoRefresh_ProductType()

			End If

		End If
	End Sub

	''' <summary>
	''' rstrValue is overwritten only when a row exists for the key and its value is not null, so
	''' callers pass in their default.
	''' </summary>
	Sub InfoRefresh_DatabaseData(ByVal vstrKey As String, ByRef rstrValue As String)
		Dim lclsDO_APP_DATA As BS_DO_App_Main.TBL_APP_DATA
		lclsDO_APP_DATA = New BS_DO_App_Main.TBL_APP_DATA

		lclsDO_APP_DATA.Populate(vstrKey)

		If lclsDO_APP_DATA.DataSet.Tables(0).Rows.Count > 0 Then
			Dim lrowDS_APP_DATA As BS_DO_App_Main.DS_APP_DATA.APP_DATARow

			lrowDS_APP_DATA = DirectCast(lclsDO_APP_DATA.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_APP_DATA.APP_DATARow)

			If Not lrowDS_APP_DATA.IsAPP_VALUENull Then
				rstrValue = lrowDS_APP_DATA.APP_VALUE

			End If

		End If

	End Sub

	Private Sub InfoRefresh_ProductType()
		Dim lclsDO_REGISTERED_PRODUCT_TYPES As BS_DO_App_Main.TBL_REGISTERED_PRODUCT_TYPES
		lclsDO_REGISTERED_PRODUCT_TYPES = New BS_DO_App_Main.TBL_REGISTERED_PRODUCT_TYPES

		lclsDO_REGISTERED_PRODUCT_TYPES.Populate(mstrProduct_Type)

		If lclsDO_REGISTERED_PRODUCT_TYPES.DataSet.REGISTERED_PRODUCT_TYPES.Rows.Count > 0 Then
			Dim lrow_REGISTERED_PRODUCT_TYPES As BS_DO_App_Main.DS_REGISTERED_PRODUCT_TYPES.REGISTERED_PRODUCT_TYPESRow

			lrow_REGISTERED_PRODUCT_TYPES = DirectCast(lclsDO_REGISTERED_PRODUCT_TYPES.DataSet.REGISTERED_PRODUCT_TYPES.Rows(0), BS_DO_App_Main.DS_REGISTERED_PRODUCT_TYPES.REGISTERED_PRODUCT_TYPESRow)
			If Not lrow_REGISTERED_PRODUCT_TYPES.IsTRIAL_NODAYSNull Then
				mstrProduct_Trial_NoDays = lrow_REGISTERED_PRODUCT_TYPES.TRIAL_NODAYS.ToString
			End If
		Else
			' A missing product-type row is treated as an error rather than given a default.
			Throw New Exception("Unknown Product Type")
		End If

		' Put it in GLOBAL
		If IsNumeric(mstrProduct_Type) Then
			[Global].mobjApp.PRODUCT_TYPE_ID = CInt(mstrProduct_Type)
		End If
		If IsNumeric(mstrProduct_Trial_NoDays) Then
			[Global].mobjApp.PRODUCT_NODAYS_TRIAL = CInt(mstrProduct_Trial_NoDays)
		End If
	End Sub

	Overrides Sub InfoSave(ByVal vobjSender As Object)
		InfoSave_AppData()
	End Sub

	''' <summary>
	''' Writes the registration row for the current GUID, then stores that GUID in the INI file so
	''' InfoRefresh_AppData can find the row later.
	''' </summary>
	Private Sub InfoSave_AppData()
		Dim lbolRowExists As Boolean
		lbolRowExists = False
		Dim lclsDO_REGISTERED_PRODUCT As BS_DO_App_Main.TBL_REGISTERED_PRODUCT
		lclsDO_REGISTERED_PRODUCT = New BS_DO_App_Main.TBL_REGISTERED_PRODUCT

		lclsDO_REGISTERED_PRODUCT.Populate(mstrProduct_GUID)

		Dim lobjAPPLICATION_CONTACTED_FIRST As Object = Nothing
		Dim lobjAPPLICATION_CONTACTED_LAST As Object = Nothing
		Dim lobjAPPLICATION_CONTACTED_NOTIMES As Object = Nothing
		Dim lobjAPPLICATION_FLAG_AUTODOWNLOAD As Object = Nothing
		Dim lobjAPPLICATION_INSTALLED_DATE As Object = Nothing
		Dim lobjAPPLICATION_INSTALLED_NOTIMES As Object = Nothing
		Dim lobjAPPLICATION_VERSION_CURRENT As Object = Nothing
		Dim lobjAPPLICATION_VERSION_MOSTRECENT As Object = Nothing
		Dim lobjPRODUCT_GUID_DATE_GENERATED As Object = Nothing
		Dim lobjSERVICES_FLAG_BACKUP As Object = Nothing
		Dim lobjSERVICES_FLAG_GIS As Object = Nothing
		Dim lobjSERVICES_FLAG_SUPPORT As Object = Nothing
		Dim lobjSERVICES_FLAG_SUPPORT_LEVEL As Object = Nothing
		Dim lobjSERVICES_FLAG_UPDATE As Object = Nothing
		Dim lobjSERVICES_FLAG_WEATHER As Object = Nothing
		Dim lobjADDRESS_WIRELESS_NETWORK_CARD As Object
		Dim lobjUSER_FIRSTCONTACTED As Object = Nothing
		Dim lobjUSER_LASTCONTACTED As Object = Nothing
		Dim lobjUSER_NOSUPPORTHOURS_TOTAL As Object = Nothing
		Dim lobjUSER_NOSUPPORTHOURS_USED As Object = Nothing

		' For an existing row every stored column is carried over, with null ones as Nothing. The
		' write therefore changes only the GUID, type, machine, user, network address, OS and
		' web-site user id.
		If lclsDO_REGISTERED_PRODUCT.DataSet.Tables(0).Rows.Count > 0 Then
			Dim lrowDS_REGISTERED_PRODUCT As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow
			lrowDS_REGISTERED_PRODUCT = DirectCast(lclsDO_REGISTERED_PRODUCT.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow)
			lbolRowExists = True
			lobjPRODUCT_GUID_DATE_GENERATED = lrowDS_REGISTERED_PRODUCT.PRODUCT_GUID_DATE_GENERATED

			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_CONTACTED_FIRSTNull Then lobjAPPLICATION_CONTACTED_FIRST = lrowDS_REGISTERED_PRODUCT.APPLICATION_CONTACTED_FIRST
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_CONTACTED_LASTNull Then lobjAPPLICATION_CONTACTED_LAST = lrowDS_REGISTERED_PRODUCT.APPLICATION_CONTACTED_LAST
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_CONTACTED_NOTIMESNull Then lobjAPPLICATION_CONTACTED_NOTIMES = lrowDS_REGISTERED_PRODUCT.APPLICATION_CONTACTED_NOTIMES
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_FLAG_AUTODOWNLOADNull Then lobjAPPLICATION_FLAG_AUTODOWNLOAD = lrowDS_REGISTERED_PRODUCT.APPLICATION_FLAG_AUTODOWNLOAD
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_INSTALLED_DATENull Then lobjAPPLICATION_INSTALLED_DATE = lrowDS_REGISTERED_PRODUCT.APPLICATION_INSTALLED_DATE
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_INSTALLED_NOTIMESNull Then lobjAPPLICATION_INSTALLED_NOTIMES = lrowDS_REGISTERED_PRODUCT.APPLICATION_INSTALLED_NOTIMES
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_VERSION_CURRENTNull Then lobjAPPLICATION_VERSION_CURRENT = lrowDS_REGISTERED_PRODUCT.APPLICATION_VERSION_CURRENT
			If Not lrowDS_REGISTERED_PRODUCT.IsAPPLICATION_VERSION_MOSTRECENTNull Then lobjAPPLICATION_VERSION_MOSTRECENT = lrowDS_REGISTERED_PRODUCT.APPLICATION_VERSION_MOSTRECENT
			If Not lrowDS_REGISTERED_PRODUCT.IsSERVICES_FLAG_BACKUPNull Then lobjSERVICES_FLAG_BACKUP = lrowDS_REGISTERED_PRODUCT.SERVICES_FLAG_BACKUP
			If Not lrowDS_REGISTERED_PRODUCT.IsSERVICES_FLAG_GISNull Then lobjSERVICES_FLAG_GIS = lrowDS_REGISTERED_PRODUCT.SERVICES_FLAG_GIS
			If Not lrowDS_REGISTERED_PRODUCT.IsSERVICES_FLAG_SUPPORTNull Then lobjSERVICES_FLAG_SUPPORT = lrowDS_REGISTERED_PRODUCT.SERVICES_FLAG_SUPPORT
			If Not lrowDS_REGISTERED_PRODUCT.IsSERVICES_FLAG_SUPPORT_LEVELNull Then lobjSERVICES_FLAG_SUPPORT_LEVEL = lrowDS_REGISTERED_PRODUCT.SERVICES_FLAG_SUPPORT_LEVEL
			If Not lrowDS_REGISTERED_PRODUCT.IsSERVICES_FLAG_WEATHERNull Then lobjSERVICES_FLAG_WEATHER = lrowDS_REGISTERED_PRODUCT.SERVICES_FLAG_WEATHER
			If Not lrowDS_REGISTERED_PRODUCT.IsSERVICES_FLAG_UPDATENull Then lobjSERVICES_FLAG_UPDATE = lrowDS_REGISTERED_PRODUCT.SERVICES_FLAG_UPDATE
			lobjADDRESS_WIRELESS_NETWORK_CARD = [Global].mobjApp.GetPhysicalAddress()
			If Not lrowDS_REGISTERED_PRODUCT.IsUSER_FIRSTCONTACTEDNull Then lobjUSER_FIRSTCONTACTED = lrowDS_REGISTERED_PRODUCT.USER_FIRSTCONTACTED
			If Not lrowDS_REGISTERED_PRODUCT.IsUSER_LASTCONTACTEDNull Then lobjUSER_LASTCONTACTED = lrowDS_REGISTERED_PRODUCT.USER_LASTCONTACTED
			If Not lrowDS_REGISTERED_PRODUCT.IsUSER_NOSUPPORTHOURS_TOTALNull Then lobjUSER_NOSUPPORTHOURS_TOTAL = lrowDS_REGISTERED_PRODUCT.USER_NOSUPPORTHOURS_TOTAL
			If Not lrowDS_REGISTERED_PRODUCT.IsUSER_NOSUPPORTHOURS_USEDNull Then lobjUSER_NOSUPPORTHOURS_USED = lrowDS_REGISTERED_PRODUCT.USER_NOSUPPORTHOURS_USED

		Else
			' A new row gets first-contact, last-contact and install dates of now, in the same
			' text format used elsewhere.
			lobjAPPLICATION_CONTACTED_FIRST = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
			lobjAPPLICATION_CONTACTED_LAST = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
			lobjAPPLICATION_INSTALLED_DATE = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
			lobjADDRESS_WIRELESS_NETWORK_CARD = [Global].mobjApp.GetPhysicalAddress()

		End If

		' The last argument is True for an insert and False for an update of the existing row.
		lclsDO_REGISTERED_PRODUCT.InsertUpdate(mstrProduct_GUID, _
				lobjAPPLICATION_FLAG_AUTODOWNLOAD, lobjAPPLICATION_CONTACTED_FIRST, lobjAPPLICATION_CONTACTED_LAST, _
				lobjAPPLICATION_CONTACTED_NOTIMES, lobjAPPLICATION_INSTALLED_DATE, lobjAPPLICATION_INSTALLED_NOTIMES, _
				lobjAPPLICATION_VERSION_CURRENT, lobjAPPLICATION_VERSION_MOSTRECENT, lobjPRODUCT_GUID_DATE_GENERATED, _
				mstrProduct_Type, lobjSERVICES_FLAG_BACKUP, lobjSERVICES_FLAG_GIS, lobjSERVICES_FLAG_SUPPORT, lobjSERVICES_FLAG_SUPPORT_LEVEL, _
				lobjSERVICES_FLAG_UPDATE, lobjSERVICES_FLAG_WEATHER, _
				System.Environment.MachineName, System.Environment.UserName, lobjADDRESS_WIRELESS_NETWORK_CARD, System.Environment.OSVersion.ToString(), mstrWebSite_UserID, _
				lobjUSER_FIRSTCONTACTED, lobjUSER_LASTCONTACTED, lobjUSER_NOSUPPORTHOURS_TOTAL, lobjUSER_NOSUPPORTHOURS_USED, _
				Not lbolRowExists)

		' Set up the complete INI file - only the GUID is saved here though
		Dim lobjINIFile As New INIFile
		lobjINIFile.mstrINIFileName = "App_Main.exe.ini"
		lobjINIFile.mstrINIFilePath = [Global].mobjApp.DirLocal
		lobjINIFile.Write("appsettings", "PRODUCT_GUID", mstrProduct_GUID)
	End Sub

	''' <summary>
	''' Upserts one key/value pair into the app data table, inserting when the key has no row. It
	''' also mirrors the pair under the same key in the INI appsettings section.
	''' </summary>
	Sub InfoSave_DatabaseData(ByVal vstrDesc As String, ByVal vstrKey As String, ByVal vstrValue As String)
		Dim lbolUpdate As Boolean
		Dim lclsDO_APP_DATA As BS_DO_App_Main.TBL_APP_DATA
		lbolUpdate = False
		lclsDO_APP_DATA = New BS_DO_App_Main.TBL_APP_DATA

		lclsDO_APP_DATA.Populate(vstrKey)

		If lclsDO_APP_DATA.DataSet.Tables(0).Rows.Count > 0 Then
			lbolUpdate = True
		End If

		lclsDO_APP_DATA.InsertUpdate(vstrDesc, vstrKey, vstrValue, Not lbolUpdate)

		' NOW ALSO WRITE TO THE INI File
		Dim lobjINIFile As New INIFile
		lobjINIFile.mstrINIFileName = "App_Main.exe.ini"
		lobjINIFile.mstrINIFilePath = [Global].mobjApp.DirLocal
		lobjINIFile.Write("appsettings", vstrKey, vstrValue)

	End Sub

End Class
