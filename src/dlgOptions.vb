' Lets the user view and change application options: the database folder, the time entry style,
' the latitude/longitude entry style, the default background flag and a report logo. Loading the
' form runs InfoRefresh, which fills the controls from the INI file in the local application
' folder and from the global app flags. OK runs InfoSave, which calls InfoValid first and then
' writes the settings to the INI file, to the database through the TBL_APP_DATA helpers, and back
' to the global app object. When a new database folder is entered, the database file is copied
' there, the connection is rebuilt and the old file is deleted. The logo buttons store or remove
' the logo at once, whether or not OK is pressed, and the check boxes redraw sample controls
' through Setup_LatitudeLongitude.
Imports System.IO

Imports BS_BO_App_Main
Imports BS_CTRL_Base
Imports BS_DO_App_Main

Public Class dlgOptions : Inherits FormDialog

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

#Region "Methods"
  Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)

    'Local variables
    Dim lstrTemp As String
    Dim lobjINI_File As INIFile
    Dim lobjImage As Image

    ' A missing or empty DATABASE_PATH falls back to the local application folder, and that folder
    ' is written back so later reads find a value.
    lobjINI_File = New INIFile
    lobjINI_File.mstrINIFileName = "App_Main.exe.ini"
    lobjINI_File.mstrINIFilePath = [Global].mobjApp.DirLocal
    lstrTemp = lobjINI_File.Read("appsettings", "DATABASE_PATH", "")
    If lstrTemp.Length > 0 Then
      ctlPathDatabase_Current.Text = lstrTemp
    Else
      ctlPathDatabase_Current.Text = [Global].mobjApp.DirLocal
      lobjINI_File.mstrINIFileName = "App_Main.exe.ini"
      lobjINI_File.mstrINIFilePath = [Global].mobjApp.DirLocal
      lobjINI_File.Write("appsettings", "DATABASE_PATH", ctlPathDatabase_Current.Text)
    End If

    ' Setting Checked raises CheckedChanged only when the value changes, so the visibility is also
    ' set directly here for the case where no event fires.
    ctlFlag_TimeEntry.Checked = [Global].mobjApp.FlagEntryExactTime
    Dim lboolExactTime As Boolean = ctlFlag_TimeEntry.Checked
    ctlTimeEntry_Sample.ctlTimeExact.Visible = lboolExactTime
    ctlTimeEntry_Sample.ctlTimeSelection.Visible = Not lboolExactTime

    ctlFlag_DecimalDegrees.Checked = [Global].mobjApp.FlagEntryDecimalDegrees
    ctlFlag_DecimalMinutes.Checked = [Global].mobjApp.FlagEntryDecimalMinutes

    ' This runs after both decimal flags are loaded because the layout depends on the pair.
    Setup_LatitudeLongitude()

    'Setup the background for the application
    lstrTemp = lobjINI_File.Read("appsettings", "APPLICATION_DEFAULTBACKGROUND", "TRUE")
    ' A missing key gives "TRUE", which CType turns into True. InfoSave writes CStr of a Boolean,
    ' "True" or "False", and both read back the same way.
    If lstrTemp.Length > 0 Then
      ctlFlag_DefaultBackgroundImage.Checked = CType(lstrTemp, Boolean)
    End If

    'Get the images for the application from the database
    InfoRefresh_APP_DATA_IMAGES(lobjImage, "DEFAULT_APP_REPORTLOGO")
    If Not lobjImage Is Nothing Then
      ctlReportLogo.Image = lobjImage
    End If

  End Sub

  ''' <summary>
  ''' Validation runs first so that an invalid path throws before anything is written. The move of
  ''' the database file runs last, after every flag is stored.
  ''' </summary>
  Public Overrides Sub InfoSave(ByVal vobjsender As Object)

    'Local variables
    Dim lobjINI_File As INIFile
    ' These hold 0 or 1 and are passed to a String parameter, so the database and INI values
    ' become "0" or "1".
    Dim lintTimeType As Object
    Dim lintGPS_Entry_Degrees As Object
    Dim lintGPS_Entry_Minutes As Object

    'Make sure the info on the form is fine before attempting to save
    InfoValid(Me)

    'Store the database information
    lobjINI_File = New INIFile
    lobjINI_File.mstrINIFileName = "App_Main.exe.ini"
    lobjINI_File.mstrINIFilePath = [Global].mobjApp.DirLocal
    lobjINI_File.Write("appsettings", "DATABASE_PATH", ctlPathDatabase_Current.Text)
    lobjINI_File.Write("appsettings", "APPLICATION_DEFAULTBACKGROUND", CStr(ctlFlag_DefaultBackgroundImage.Checked))

    lintTimeType = 0
    If ctlFlag_TimeEntry.Checked = True Then
      lintTimeType = 1
    End If
    InfoSave_DatabaseData("Application Level flag for type of Time Entry", "APPLICATION_TIMEENTRY", lintTimeType)

    lintGPS_Entry_Degrees = 0
    If ctlFlag_DecimalDegrees.Checked = True Then
      lintGPS_Entry_Degrees = 1
    End If
    InfoSave_DatabaseData("Application Level flag for type of GPS Entry", "APPLICATION_GPSENTRY", lintGPS_Entry_Degrees)

    lintGPS_Entry_Minutes = 0
    If ctlFlag_DecimalMinutes.Checked = True Then
      lintGPS_Entry_Minutes = 1
    End If
    InfoSave_DatabaseData("Application Level (2) flag for type of GPS Entry", "APPLICATION_GPSENTRY_DM", lintGPS_Entry_Minutes)

    'Saving flags for the application
    [Global].mobjApp.FlagEntryExactTime = ctlFlag_TimeEntry.Checked
    [Global].mobjApp.FlagEntryDecimalDegrees = ctlFlag_DecimalDegrees.Checked
    [Global].mobjApp.FlagEntryDecimalMinutes = ctlFlag_DecimalMinutes.Checked

    'Save the changed location if any was selected
    If Not (ctlPathDatabase_New.Text = Nothing Or Len(Trim(ctlPathDatabase_New.Text)) = 0) Then

      'Make sure the directory exists
      If Not Directory.Exists(ctlPathDatabase_New.Text) Then
        ' CreateDirectory also creates any missing parent folders of the new path.
        Directory.CreateDirectory(ctlPathDatabase_New.Text)
      End If

      'Copy the file over to the new location
      File.Copy(ctlPathDatabase_Current.Text & "\BUCKSPY.db", ctlPathDatabase_New.Text & "\BUCKSPY.db")

      'Close the database connection and collect garbage
      [Global].mobjConnection.Database.ConnectionClose()
      ' The connection is closed before the old file is deleted below. File.Copy above throws if
      ' the target file already exists, a case InfoValid rejects beforehand.
      GC.Collect()

      'Store the database information
      lobjINI_File.mstrINIFileName = "App_Main.exe.ini"
      lobjINI_File.mstrINIFilePath = [Global].mobjApp.DirLocal
      ' The INI names the new folder before SetupDBConnection runs.
      lobjINI_File.Write("appsettings", "DATABASE_PATH", ctlPathDatabase_New.Text)

      'Reset the database connection
      SetupDBConnection()

      'Delete the database
      File.SetAttributes(ctlPathDatabase_Current.Text & "\BUCKSPY.db", FileAttributes.Normal)
      ' A failed delete is swallowed, so the old copy can remain while the settings already point
      ' at the new folder.
      Try
        File.Delete(ctlPathDatabase_Current.Text & "\BUCKSPY.db")
      Catch
      End Try

    End If

  End Sub

  ''' <summary>
  ''' Only one message is kept: the new-path check runs last and replaces a current-path message,
  ''' and the focused control follows that choice. The thrown message starts with "[INPUTERROR]",
  ''' and ctlOk_Click catches it before Close, so the dialog stays open.
  ''' </summary>
  Public Overrides Sub InfoValid(ByVal vobjSender As Object)

    'Local variables
    Dim lobjFile As Control
    Dim lstrMessage As String = Nothing

    'Database
    If ctlPathDatabase_Current.Text = Nothing Or Len(Trim(ctlPathDatabase_Current.Text)) = 0 Then
      ' An empty current path is replaced by the local folder, so the existence checks below
      ' always test a real path string.
      ctlPathDatabase_Current.Text = [Global].mobjApp.DirLocal
    End If
    If Not Directory.Exists(ctlPathDatabase_Current.Text) Then
      lstrMessage = "The directory location of the database specified doesn't exist."
      lobjFile = ctlPathDatabase_Current
    Else
      ' For a path of C:\Data this tests C:\Data\BUCKSPY.db.
      If Not (File.Exists(ctlPathDatabase_Current.Text & "\BUCKSPY.db")) Then
        lstrMessage = "The BUCKSPY.db database is not located in the '" & _
        ctlPathDatabase_Current.Text & "' directory."
        lobjFile = ctlPathDatabase_Current
      End If
    End If

    'New path location for the database
    If Not (ctlPathDatabase_New.Text = Nothing Or Len(Trim(ctlPathDatabase_New.Text)) = 0) Then
      ' This check runs only when a new folder is entered, and it stops the File.Copy in InfoSave
      ' from meeting an existing file.
      If File.Exists(ctlPathDatabase_New.Text & "\BUCKSPY.db") Then
        lstrMessage = "A BUCKSPY.db database is already located in the '" & _
        ctlPathDatabase_New.Text & "' directory."
        lobjFile = ctlPathDatabase_New
      End If
    End If

    If Not lstrMessage = Nothing Then
      ' The control gets focus only when it can accept focus.
      If lobjFile.Enabled = True And lobjFile.Visible = True Then
        lobjFile.Focus()
      End If
      Throw New Exception("[INPUTERROR]" & lstrMessage)
    End If

  End Sub

  Private Sub ctlBrowse_Current_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBrowse_Current.Click

    'Local variable
    Dim lintFolderResult As DialogResult

    ' Both Browse buttons share one folder dialog. Cancel leaves the text box unchanged.
    lintFolderResult = ctlFolderBrowserDialog.ShowDialog(Me)
    If lintFolderResult = Windows.Forms.DialogResult.OK Then
      ctlPathDatabase_Current.Text = ctlFolderBrowserDialog.SelectedPath
    End If

  End Sub

  Private Sub ctlBrowse_New_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBrowse_New.Click

    'Local variable
    Dim lintFolderResult As DialogResult

    lintFolderResult = ctlFolderBrowserDialog.ShowDialog(Me)
    If lintFolderResult = Windows.Forms.DialogResult.OK Then
      ctlPathDatabase_New.Text = ctlFolderBrowserDialog.SelectedPath
    End If

  End Sub

  Private Sub ctlBTN_ReportLogo_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_ReportLogo.Click

    'Local Variables
    Dim lobjDialog As OpenFileDialog
    Dim lbytBlog() As Byte
    Dim lintWidth As Integer
    Dim lobjBitmap As Bitmap
    Dim lobjStreamImage As MemoryStream

    Try
      ' Multiselect is on, but only FileName, the first file chosen, is used.
      lobjDialog = New OpenFileDialog
      With lobjDialog
        .CheckFileExists = True
        .CheckPathExists = True
        .Filter = "All Image Files (*.bmp,*.gif,*.jpg,*.jpeg)|*.bmp;*.gif;*.jpg;*.jpeg|Standard Files (*.bmp)|*.bmp|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg, *.jpeg)|*.jpg;*.jpeg|All Files (*.*)|*.*"
        .Multiselect = True
        .ShowReadOnly = True
        .RestoreDirectory = True
        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
          'Show hour glass
          Cursor.Current = Cursors.WaitCursor
          If Not .FileName = "" Then

            lobjBitmap = New Bitmap(.FileName)

            'Get the thumbnail image
            lobjStreamImage = New MemoryStream
            ' The image is scaled to 100 pixels high, keeping its aspect ratio. For example, a
            ' 400×300 image gives Round(100/300*400) = Round(133.33) = 133, so the thumbnail is
            ' 133×100 and is saved as JPEG into the memory stream.
            lintWidth = CInt(Math.Round(100 / lobjBitmap.Height * lobjBitmap.Width))
            lobjBitmap.GetThumbnailImage(lintWidth, 100, Nothing, Nothing).Save(lobjStreamImage, Imaging.ImageFormat.Jpeg)

            'Set the byte array
            ReDim lbytBlog(lobjStreamImage.Length - 1)
            ' The stream is rewound so the whole JPEG is read into the byte array sized to its
            ' length.
            lobjStreamImage.Position = 0
            lobjStreamImage.Read(lbytBlog, 0, lobjStreamImage.Length)
            ' Disposing the bitmap loaded from the file releases that file. The new Bitmap reads
            ' from the memory stream, which GDI+ needs open while the bitmap is in use.
            lobjBitmap.Dispose()
            lobjBitmap = New Bitmap(lobjStreamImage)
            ' The logo is saved to the database right away, not on OK.
            ctlReportLogo.Image = lobjBitmap

            'Save the image since a file was choosen
            InfoSave_App_DATA_IMAGES(lobjBitmap, "DEFAULT_APP_REPORTLOGO")

          End If
        End If
      End With
    Catch ex As Exception
      ' Errors go to the application's HandleError instead of leaving the handler.
      mobjApp.HandleError(ex, Me)
    Finally
    End Try

  End Sub

  Private Sub ctlBTN_ReportLogo_Delete_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_ReportLogo_Delete.Click
    Try

      Dim lobjDO As New BS_DO_App_Main.TBL_APP_DATA_IMAGES
      ' The stored logo row is deleted immediately, and Cancel does not restore it.
      lobjDO.Delete("DEFAULT_APP_REPORTLOGO")
      ctlReportLogo.Image = Nothing

    Catch ex As Exception
      mobjApp.HandleError(ex, Me)
    Finally
    End Try
  End Sub

  Private Sub ctlCancel_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlCancel.Click
    Try

      ' Cancel closes without InfoSave, so only logo changes already made persist.
      Me.Close()

    Catch ex As Exception
      mobjApp.HandleError(ex, Me)
    Finally
    End Try
  End Sub

  Private Sub ctlOk_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlOK.Click
    Try

      ' If InfoSave throws, for example with the InfoValid input error, Close is skipped and the
      ' dialog stays open.
      Me.InfoSave(Me)
      Me.Close()

    Catch ex As Exception
      mobjApp.HandleError(ex, Me)
    Finally
    End Try
  End Sub

  Private Sub ctlFlag_DecimalDegrees_CheckedChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlFlag_DecimalDegrees.CheckedChanged
    Try
      ' Both decimal flags share one layout routine because each one changes what the other may
      ' show.
      Setup_LatitudeLongitude()
    Catch ex As Exception
      mobjApp.HandleError(ex, Me)
    Finally
    End Try
  End Sub

  Private Sub ctlFlag_DecimalMinutes_CheckedChanged(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlFlag_DecimalMinutes.CheckedChanged
    Try
      Setup_LatitudeLongitude()
    Catch ex As Exception
      mobjApp.HandleError(ex, Me)
    Finally
    End Try
  End Sub

  Private Sub ctlFlag_TimeEntry_CheckedChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlFlag_TimeEntry.CheckedChanged

    Try
      ' Exact time shows the exact box and its two labels; otherwise only the selection control is
      ' shown.
      Dim lboolExactTime As Boolean = ctlFlag_TimeEntry.Checked
      ctlTimeEntry_Sample.ctlTimeExact.Visible = lboolExactTime
      ctlLabel_TimeExact1.Visible = lboolExactTime
      ctlLabel_TimeExact2.Visible = lboolExactTime
      ctlTimeEntry_Sample.ctlTimeSelection.Visible = Not lboolExactTime
    Catch ex As Exception
      mobjApp.HandleError(ex, Me)
    Finally
    End Try

  End Sub

  Private Sub dlgOptions_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
    ' The controls are filled from stored settings each time the form loads.
    Me.InfoRefresh(Me)
  End Sub

  ''' <summary>
  ''' Only the first row for the key is read. When there is no row or the value is null, rstrValue
  ''' keeps what the caller passed, so that value acts as the default.
  ''' </summary>
  Public Sub InfoRefresh_DatabaseData(ByVal vstrKey As String, ByRef rstrValue As String)

    'Process
    Dim lobjDO As New BS_DO_App_Main.TBL_APP_DATA
    lobjDO.Populate(vstrKey)
    If lobjDO.DataSet.Tables(0).Rows.Count > 0 Then
      Dim lobjROW As BS_DO_App_Main.DS_APP_DATA.APP_DATARow = lobjDO.DataSet.Tables(0).Rows(0)
      If Not lobjROW.IsAPP_VALUENull Then
        rstrValue = lobjROW.APP_VALUE
      End If
    End If

  End Sub

  ''' <summary>
  ''' Rebuilds a Bitmap from the first row's stored bytes and places it on ctlReportLogo. No row, a
  ''' null value or missing bytes leave the current image unchanged.
  ''' </summary>
  Public Sub InfoRefresh_APP_DATA_IMAGES(ByRef robjImage As Image, ByVal vstrKey As String)

    'Processing
    Dim lobjDO As New BS_DO_App_Main.TBL_APP_DATA_IMAGES
    lobjDO.Populate(vstrKey)
    If lobjDO.DataSet.Tables(0).Rows.Count > 0 Then
      Dim lobjROW As BS_DO_App_Main.DS_APP_DATA_IMAGES.APP_DATA_IMAGESRow = lobjDO.DataSet.Tables(0).Rows(0)

      If Not lobjROW.IsAPP_IMAGENull Then

        Dim lbytBlog() As Byte = Nothing

        If Not lobjROW.APP_IMAGE Is DBNull.Value And Not lobjROW.APP_IMAGE Is Nothing Then
          lbytBlog = CType(lobjROW.APP_IMAGE, Byte())
        End If

        If Not lbytBlog Is Nothing Then

          ' The stream wraps the stored byte array and stays referenced by the Bitmap built from
          ' it.
          Dim lobjStreamImage As New MemoryStream(lbytBlog)
          Dim lobjBitmap As Bitmap

          lobjStreamImage.Position = 0
          lobjStreamImage.Read(lbytBlog, 0, lobjStreamImage.Length)
          lobjBitmap = New Bitmap(lobjStreamImage)

          'Make sure that the image is disposed of before hand
          If Not ctlReportLogo.Image Is Nothing Then
            ctlReportLogo.Image.Dispose()
            ctlReportLogo.Image = Nothing
          End If

          ctlReportLogo.Image = lobjBitmap

        End If

      End If
    End If

  End Sub

  ''' <summary>
  ''' Populate by key decides between insert and update, so a key never gets a second row from here.
  ''' The same value is also written to the INI file under the same key in appsettings.
  ''' </summary>
  Public Sub InfoSave_DatabaseData(ByVal vstrDesc As String, ByVal vstrKey As String, ByVal vstrValue As String)

    'Processing
    Dim lflagExists As Boolean = False
    Dim lobjDO As New BS_DO_App_Main.TBL_APP_DATA
    lobjDO.Populate(vstrKey)
    If lobjDO.DataSet.Tables(0).Rows.Count > 0 Then
      lflagExists = True
    End If
    lobjDO.InsertUpdate(vstrDesc, vstrKey, vstrValue, Not lflagExists)

    'Store the database information
    Dim lobjINI_File As New INIFile
    lobjINI_File.mstrINIFileName = "App_Main.exe.ini"
    lobjINI_File.mstrINIFilePath = [Global].mobjApp.DirLocal
    lobjINI_File.Write("appsettings", vstrKey, vstrValue)

  End Sub

  ''' <summary>
  ''' Uses the same insert-or-update choice as InfoSave_DatabaseData, but writes only to the images
  ''' table.
  ''' </summary>
  Public Sub InfoSave_App_DATA_IMAGES(ByVal vobjImage As Image, ByVal vstrKey As String)

    'Processing
    Dim lflagExists As Boolean = False
    Dim lobjDO As New BS_DO_App_Main.TBL_APP_DATA_IMAGES
    lobjDO.Populate(vstrKey)
    If lobjDO.DataSet.Tables(0).Rows.Count > 0 Then
      lflagExists = True
    End If
    lobjDO.InsertUpdate(vobjImage, vstrKey, Not lflagExists)

  End Sub

#End Region

#Region " Custom Methods "
  ''' <summary>
  ''' Chooses one of three sample layouts: decimal degrees; degrees with decimal minutes; or
  ''' degrees, minutes and seconds.
  ''' </summary>
  Private Sub Setup_LatitudeLongitude()

    Dim lboolEnterAsDecimalDegrees As Boolean

    'Setup latitude
    lboolEnterAsDecimalDegrees = ctlFlag_DecimalDegrees.Checked

    ctlDecimalDegree_Sample.ctlLatitude_Decimal.Visible = lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.ctlLongitude_Decimal.Visible = lboolEnterAsDecimalDegrees

    ctlDecimalDegree_Sample.ctlLatitude_Degrees.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.ctlLatitude_Minutes.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.ctlLatitude_Seconds.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.Label1.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.Label2.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.Label3.Visible = Not lboolEnterAsDecimalDegrees

    'Setup longitude
    ctlDecimalDegree_Sample.ctlLongitude_Degrees.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.ctlLongitude_Minutes.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.ctlLongitude_Seconds.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.Label4.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.Label5.Visible = Not lboolEnterAsDecimalDegrees
    ctlDecimalDegree_Sample.Label8.Visible = Not lboolEnterAsDecimalDegrees

    ' Decimal minutes applies only when decimal degrees is off. Unchecking it here raises its
    ' CheckedChanged, which runs this routine again, and that second pass finds the same settled
    ' state.
    ctlFlag_DecimalMinutes.Visible = Not lboolEnterAsDecimalDegrees
    If ctlFlag_DecimalMinutes.Visible = False Then
      ctlFlag_DecimalMinutes.Checked = False
    End If
    If ctlFlag_DecimalDegrees.Checked = True Then
      ctlFlag_DecimalMinutes.Checked = False
    End If
    ' The variable is reused here to hold whether decimal minutes is in effect.
    lboolEnterAsDecimalDegrees = ctlFlag_DecimalMinutes.Checked
    If ctlFlag_DecimalMinutes.Visible = False Then
      lboolEnterAsDecimalDegrees = False
    End If
    ' For decimal minutes, the minutes boxes widen to 100 and accept decimals, the seconds boxes
    ' and their labels are hidden, and the minute labels move to 280.
    If lboolEnterAsDecimalDegrees Then
      ctlDecimalDegree_Sample.ctlLatitude_Minutes.Width = 100
      ctlDecimalDegree_Sample.ctlLongitude_Minutes.Width = 100
      ctlDecimalDegree_Sample.ctlLatitude_Minutes.AllowDecimal = True
      ctlDecimalDegree_Sample.ctlLongitude_Minutes.AllowDecimal = True
      ctlDecimalDegree_Sample.Label2.Left = 280
      ctlDecimalDegree_Sample.Label3.Visible = False
      ctlDecimalDegree_Sample.Label5.Left = 280
      ctlDecimalDegree_Sample.Label4.Visible = False
      ctlDecimalDegree_Sample.ctlLatitude_Seconds.Visible = False
      ctlDecimalDegree_Sample.ctlLongitude_Seconds.Visible = False
    Else
      ' With decimal degrees on, the minutes flag is hidden and unchecked, so this branch runs
      ' with True, and labels 2, 3 and 5 and the seconds boxes stay hidden. With both flags off,
      ' False restores the 32-wide degrees, minutes and seconds layout.
      lboolEnterAsDecimalDegrees = ctlFlag_DecimalDegrees.Checked
      ctlDecimalDegree_Sample.ctlLatitude_Minutes.Width = 32
      ctlDecimalDegree_Sample.ctlLongitude_Minutes.Width = 32
      ctlDecimalDegree_Sample.ctlLatitude_Minutes.AllowDecimal = lboolEnterAsDecimalDegrees
      ctlDecimalDegree_Sample.ctlLongitude_Minutes.AllowDecimal = lboolEnterAsDecimalDegrees
      ctlDecimalDegree_Sample.Label2.Left = 216
      ctlDecimalDegree_Sample.Label5.Left = 216
      ctlDecimalDegree_Sample.Label2.Visible = Not lboolEnterAsDecimalDegrees
      ctlDecimalDegree_Sample.Label5.Visible = Not lboolEnterAsDecimalDegrees
      ctlDecimalDegree_Sample.Label3.Visible = Not lboolEnterAsDecimalDegrees
      ctlDecimalDegree_Sample.ctlLatitude_Seconds.Visible = Not lboolEnterAsDecimalDegrees
      ctlDecimalDegree_Sample.ctlLongitude_Seconds.Visible = Not lboolEnterAsDecimalDegrees
    End If

  End Sub
#End Region

End Class
