' Lists the journals in APP_JOURNAL and hands the chosen journal's ID back to the caller through
' Values with an OK result. If the delete box is ticked, it asks for confirmation in a summary
' dialog and then removes every row tied to that journal from the application's tables. Load calls
' InfoRefresh, which fills the list and can close the dialog at once when there are no journals or
' only one. The OK button and a click on the list follow the same path: read the ID from the
' selected row's third column into mintJournal_ID, then either return it or delete. InfoDelete
' reads mintJournal_ID, so that field must be set before it runs.
Option Explicit On
Option Strict On

Imports BS_BO_App_Main.[Global]
Imports BS_COMM_CO
Public Class dlgJournalOpen

    Public mintJournal_ID As Integer
    Public mstrJournal_Desc As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ctlJournals.SuspendLayout()
        ' Headers are added between SuspendLayout and ResumeLayout(False), so the list view is not
        ' laid out again for each one. ResumeLayout(False) does not force an immediate layout
        ' pass. The columns exist before Load binds the data in InfoRefresh.
        Me.ctlJournals.Columns.Add(Me.ListView_ColumnHeader1)
        Me.ctlJournals.Columns.Add(Me.ListView_ColumnHeader2)
        Me.ctlJournals.Columns.Add(Me.ListView_ColumnHeader3)
        ' Called once, after all three headers have been added.
        ctlJournals.UpdateColumnWidths()
        ctlJournals.ResumeLayout(False)

    End Sub

    Public Overrides Sub InfoDelete(ByVal vobjSender As Object)

        ' The array is declared with bound 53, so it has slots 0 to 53. The loop below stops at
        ' GetUpperBound(0) - 1 = 52, so slot 53 is never run. A new statement must go in a slot
        ' from 0 to 52, or the bound must be raised. Child tables come before the tables they hang
        ' off, except DIR_PERSON_IMAGES in the last slot (the tables have no foreign keys). Each
        ' image original and thumbnail delete reads its IDs through a subquery on its images
        ' table, so it must run before that images table is emptied.
        Dim mstrCmdText(53) As String
        ' Index into mstrCmdText while the statements are run.
        Dim intCmd As Integer
        Dim lobjDatabase As BS_COMM_CO.Database
        Dim lobjCommand As IDbCommand
        Dim lobjParameter As IDbDataParameter

        ' The command is created on the wrapper's own connection and is handed back to the same
        ' wrapper's ExecuteNonQuery, so the statements run where the journal data lives.
        lobjDatabase = mobjConnection.Database
        lobjCommand = lobjDatabase.IDbConnection.CreateCommand
        lobjParameter = lobjCommand.CreateParameter

        ' A single parameter is created and added once and stays on the command for every
        ' statement. The Integer ID is sent with a Decimal DbType.
        With lobjParameter
            .DbType = DbType.Decimal
            .ParameterName = "@JOURNAL"
            .Value = mintJournal_ID
        End With
        lobjCommand.Parameters.Add(lobjParameter)

        'APP_ENTRY_LANDMANAGEMENT_MI_BURN
        mstrCmdText(0) = "DELETE FROM APP_ENTRY_LANDMANAGEMENT_MI_BURN WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_LANDMANAGEMENT_MI_CROPSPLANTED
        mstrCmdText(1) = "DELETE FROM APP_ENTRY_LANDMANAGEMENT_MI_CROPSPLANTED WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_LANDMANAGEMENT_MI_SOILTEST
        mstrCmdText(2) = "DELETE FROM APP_ENTRY_LANDMANAGEMENT_MI_SOILTEST WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_LANDMANAGEMENT_MI_TIMBERHARVEST
        mstrCmdText(3) = "DELETE FROM APP_ENTRY_LANDMANAGEMENT_MI_TIMBERHARVEST WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_LANDMANAGEMENT_PERSONS
        mstrCmdText(4) = "DELETE FROM APP_ENTRY_LANDMANAGEMENT_PERSONS WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_LANDMANAGEMENT
        mstrCmdText(5) = "DELETE FROM APP_ENTRY_LANDMANAGEMENT WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_PERSONAL_GROUP_PERSONS
        mstrCmdText(6) = "DELETE FROM APP_ENTRY_PERSONAL_GROUP_PERSONS WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_PERSONAL_GROUP
        mstrCmdText(7) = "DELETE FROM APP_ENTRY_PERSONAL_GROUP WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_PERSONAL_PERSON
        mstrCmdText(8) = "DELETE FROM APP_ENTRY_PERSONAL_PERSON WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_HI_BUCK
        mstrCmdText(9) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_HI_BUCK WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_HI_DOE
        mstrCmdText(10) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_HI_DOE WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK 
        mstrCmdText(11) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_DOE 
        mstrCmdText(12) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_DOE WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS 
        mstrCmdText(13) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER__TOTALS
        mstrCmdText(14) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER__TOTALS WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER
        mstrCmdText(15) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_HARVESTINFO
        mstrCmdText(16) = "DELETE FROM APP_ENTRY_WILDLIFE_HARVESTINFO WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_GENERAL_OBSERVATIONS
        mstrCmdText(17) = "DELETE FROM APP_ENTRY_WILDLIFE_GENERAL_OBSERVATIONS WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_GENERAL
        mstrCmdText(18) = "DELETE FROM APP_ENTRY_WILDLIFE_GENERAL WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_GENERAL_WEATHER
        mstrCmdText(19) = "DELETE FROM APP_ENTRY_WILDLIFE_GENERAL_WEATHER WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_DEER_SIGN 
        mstrCmdText(20) = "DELETE FROM APP_ENTRY_WILDLIFE_DEER_SIGN WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_LOCATION_STAND
        mstrCmdText(21) = "DELETE FROM APP_ENTRY_WILDLIFE_LOCATION_STAND WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_LOCATION_STAND
        mstrCmdText(22) = "DELETE FROM APP_ENTRY_WILDLIFE_LOCATION_STAND WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_WILDLIFE_TURKEY  
        mstrCmdText(23) = "DELETE FROM APP_ENTRY_WILDLIFE_TURKEY WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_JOURNAL_IMAGES_ANNOTATION
        mstrCmdText(24) = "DELETE FROM APP_ENTRY_JOURNAL_IMAGES_ANNOTATION WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_JOURNAL_IMAGES_ORIGINAL
        mstrCmdText(25) = "DELETE FROM APP_ENTRY_JOURNAL_IMAGES_ORIGINAL WHERE IMAGE_ID IN " & _
                          "(SELECT IMAGE_ORIGINAL FROM APP_ENTRY_JOURNAL_IMAGES WHERE JOURNAL_ID = @JOURNAL)"

        'APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
        mstrCmdText(26) = "DELETE FROM APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL WHERE IMAGE_ID IN (SELECT IMAGE_THUMBNAIL FROM APP_ENTRY_JOURNAL_IMAGES WHERE JOURNAL_ID = @JOURNAL)"

        'APP_ENTRY_JOURNAL_IMAGES
        mstrCmdText(27) = "DELETE FROM APP_ENTRY_JOURNAL_IMAGES WHERE JOURNAL_ID = @JOURNAL"

        'APP_ENTRY_JOURNAL
        mstrCmdText(28) = "DELETE FROM APP_ENTRY_JOURNAL  WHERE JOURNAL_ID = @JOURNAL"

        'APP_JOURNAL_IMAGES
        mstrCmdText(29) = "DELETE FROM APP_JOURNAL_IMAGES WHERE JOURNAL_ID = @JOURNAL"

        'APP_JOURNAL_WILDLIFE
        mstrCmdText(30) = "DELETE FROM APP_JOURNAL_WILDLIFE WHERE JOURNAL_ID = @JOURNAL"

        'APP_JOURNAL
        mstrCmdText(31) = "DELETE FROM APP_JOURNAL WHERE JOURNAL_ID = @JOURNAL"

        'DIR_LOCATION_CAMERA
        mstrCmdText(32) = "DELETE FROM DIR_LOCATION_CAMERA WHERE JOURNAL_ID = @JOURNAL"

        'DIR_LOCATION_STAND
        mstrCmdText(33) = "DELETE FROM DIR_LOCATION_STAND WHERE JOURNAL_ID = @JOURNAL"

        'DIR_LOCATION
        mstrCmdText(34) = "DELETE FROM DIR_LOCATION WHERE JOURNAL_ID = @JOURNAL"

        'DIR_OCCASION
        mstrCmdText(35) = "DELETE FROM DIR_OCCASION WHERE JOURNAL_ID = @JOURNAL"

        'DIR_PERSON_PERSONAL_CHILDREN
        mstrCmdText(36) = "DELETE FROM DIR_PERSON_PERSONAL_CHILDREN WHERE JOURNAL_ID = @JOURNAL"

        'DIR_PERSON_PERSONAL
        mstrCmdText(37) = "DELETE FROM DIR_PERSON_PERSONAL WHERE JOURNAL_ID = @JOURNAL"

        'DIR_PERSON_IMAGES
        mstrCmdText(52) = "DELETE FROM DIR_PERSON_IMAGES WHERE JOURNAL_ID = @JOURNAL"

        'DIR_PERSON
        mstrCmdText(38) = "DELETE FROM DIR_PERSON WHERE JOURNAL_ID = @JOURNAL"

        'DIR_PROPERTY 
        mstrCmdText(39) = "DELETE FROM DIR_PROPERTY WHERE JOURNAL_ID = @JOURNAL"

        'DIR_PROPERTY_IMAGES_ORIGINAL
        mstrCmdText(40) = "DELETE FROM DIR_PROPERTY_IMAGES_ORIGINAL WHERE IMAGE_ID IN " & _
                        "(SELECT IMAGE_ORIGINAL FROM DIR_PROPERTY_IMAGES WHERE JOURNAL_ID = @JOURNAL)"

        'DIR_PROPERTY_IMAGES_THUMBNAIL
        mstrCmdText(41) = "DELETE FROM DIR_PROPERTY_IMAGES_THUMBNAIL WHERE IMAGE_ID IN " & _
                        "(SELECT IMAGE_THUMBNAIL FROM DIR_PROPERTY_IMAGES WHERE JOURNAL_ID = @JOURNAL)"

        'DIR_PROPERTY_IMAGES 
        mstrCmdText(42) = "DELETE FROM DIR_PROPERTY_IMAGES WHERE JOURNAL_ID = @JOURNAL"

        'DIR_TASKTYPE 
        mstrCmdText(43) = "DELETE FROM DIR_TASKTYPE WHERE JOURNAL_ID = @JOURNAL"

        'DIR_TRACKING_NOS
        mstrCmdText(44) = "DELETE FROM DIR_TRACKING_NOS WHERE JOURNAL_ID = @JOURNAL"

        'DIR_TYPECROP
        mstrCmdText(45) = "DELETE FROM DIR_TYPECROP WHERE JOURNAL_ID = @JOURNAL"

        'DIR_TYPEFERTILIZER
        mstrCmdText(46) = "DELETE FROM DIR_TYPEFERTILIZER WHERE JOURNAL_ID = @JOURNAL"

        'DIR_WEAPON_AMMO
        mstrCmdText(47) = "DELETE FROM DIR_WEAPON_AMMO WHERE JOURNAL_ID = @JOURNAL"

        'DIR_WEAPON
        mstrCmdText(48) = "DELETE FROM DIR_WEAPON WHERE JOURNAL_ID = @JOURNAL"

        'DIR_WILDLIFE_REPORTS_PROPERTYSUMMARY
        mstrCmdText(49) = "DELETE FROM DIR_WILDLIFE_REPORTS_PROPERTYSUMMARY WHERE JOURNAL_ID = @JOURNAL"

        'DIR_WILDLIFE_REPORTS
        mstrCmdText(50) = "DELETE FROM DIR_WILDLIFE_REPORTS WHERE JOURNAL_ID = @JOURNAL"

        'DIR_WILDLIFE
        mstrCmdText(51) = "DELETE FROM DIR_WILDLIFE WHERE JOURNAL_ID = @JOURNAL"

        ' No transaction is opened here. If one statement throws, the loop stops, rows removed by
        ' earlier statements stay removed, and the exception reaches the calling click handler's
        ' Catch.
        With lobjCommand

            .CommandType = CommandType.Text

            ' Statements run strictly by slot index, not in the order they are assigned above. So
            ' DIR_PERSON_IMAGES, assigned before DIR_PERSON but stored in slot 52, runs last,
            ' after DIR_WILDLIFE in slot 51.
            For intCmd = 0 To mstrCmdText.GetUpperBound(0) - 1

                ' Only the text changes between runs. The Parameters collection is kept, so
                ' @JOURNAL stays bound to the same ID for every DELETE.
                .CommandText = mstrCmdText(intCmd)

                lobjDatabase.ExecuteNonQuery(lobjCommand)

            Next

            ' Released once, after the last statement has run.
            .Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Called on Load and again after a deletion. InfoClear runs first so the rebuilt list does not
    ''' mix with the previous contents.
    ''' </summary>
    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)

        InfoClear(Me)

        Dim mdvwJournal As DataView
        Dim mobjJournals As BS_DO_App_Main.TBL_APP_JOURNAL

        'Only want the user to select Journals that have not been deleted 
        mobjJournals = New BS_DO_App_Main.TBL_APP_JOURNAL

        ' The table object is created fresh on each refresh. Populate is given DBNull.Value, and
        ' the view is built over the APP_JOURNAL table of the resulting DataSet.
        mobjJournals.Populate(System.DBNull.Value)

        mdvwJournal = New DataView(mobjJournals.DataSet.APP_JOURNAL)

        With mdvwJournal
            ' OriginalRows shows the rows as they were loaded. Rows added to the DataSet and not
            ' yet accepted are left out.
            .RowStateFilter = DataViewRowState.OriginalRows
            ' ID 0 is hidden from the user, matching the delete path, which never deletes ID 0.
            .RowFilter = "JOURNAL_ID <> 0"
            ' Sorted by journal name, so the single-row case below picks whichever journal is
            ' left.
            .Sort = "NAME_OF_JOURNAL"
        End With

        With ctlJournals
            .DataSource = mdvwJournal
        End With

        ' Count is taken after filtering. With no journals the dialog closes without putting
        ' anything in Values.
        If mdvwJournal.Count <= 0 Then
            Me.Close()
            Exit Sub
        ElseIf mdvwJournal.Count = 1 Then
            ctlJournals.Items(0).Selected = True
            ' The third column of the bound list carries the journal ID, the same column the click
            ' handlers read.
            Me.Values.Add(CInt(ctlJournals.SelectedItems(0).SubItems(2).Text))
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Cancel leaves Values untouched, so the caller receives no journal ID.
    ''' </summary>
    Private Sub ctlCancel_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlCancel.Click

        Try

            Me.DialogResult = DialogResult.Cancel
            Me.Close()

        Catch loError As Exception

            mobjApp.HandleError(loError, Me)

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Does the same work as ctlOk_Click, so a single click on a row acts like selecting it and
    ''' pressing OK.
    ''' </summary>
    Private Sub ctlJournals_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlJournals.Click

        Dim ldlgProgress As New BS_COMM_DIALOGS.DlgProgressIndicator
        Dim lintJournal_Id As Integer
        Dim VarResult As System.Windows.Forms.DialogResult

        Try

            If ctlJournals.SelectedItems.Count > 0 Then

                ' CInt on the cell text. Text that is not numeric throws, and the Catch below
                ' reports it.
                lintJournal_Id = CInt(ctlJournals.SelectedItems.Item(0).SubItems(2).Text)

                mintJournal_ID = lintJournal_Id

                '*****************************************************************************************************************
                'Any journal deletions must go through this section of code first because of where the user can have multiple journals open
                'To ensure validation on which JOURNAL TO DELETE
                '******************************************************************************************************************
                If (ctlDeleteSelectedJournal.Checked = True) And (lintJournal_Id <> 0) Then

                    ' Reached only when the box is ticked and the ID is not 0. Ticking the box
                    ' with ID 0 falls to the Else branch and returns that ID as a normal choice.
                    With New BS_CO_Standard.dlgSummary

                        ' The summary dialog gets the ID through its Values, the confirmation
                        ' question is appended to its label, and its delete button is made
                        ' visible.
                        .Values.Add(lintJournal_Id)
                        .Label6.Text = .Label6.Text & " - Are you sure that this is the Journal you want to DELETE"
                        .ctlBTN_DeleteJournal.Visible = True
                        ' *************************************************************
                        'Results info sent back to this dialog from the JournalDeletion in the SUMMARY dialog
                        'The return value is needed for proper deletion.
                        'The journal that is opened gets deleted
                        '***************************************************************
                        VarResult = System.Windows.Forms.DialogResult.OK

                        ' ShowDialog overwrites the OK set just above. Only a Yes result leads to
                        ' deletion; any other result skips it, and the dialog then closes without
                        ' adding to Values.
                        VarResult = .ShowDialog(Me)


                        If VarResult = System.Windows.Forms.DialogResult.Yes Then

                            ' The progress window is shown modeless and kept on top, while the
                            ' deletion and refresh run on this same thread.
                            ldlgProgress.ctlMessageInfo.Text = "Please wait while contacting www.journalservice.example."
                            ldlgProgress.TopMost = True
                            ldlgProgress.ctlAuto.Enabled = True
                            ldlgProgress.Show()

                            ' mintJournal_ID equals lintJournal_Id here, which the outer test has
                            ' already checked is not 0.
                            If mintJournal_ID <> 0 Then
                                Me.InfoDelete(Me)
                            End If

                            ' Refreshing after the delete can itself close this dialog: with none
                            ' left it closes, and with one left it returns that journal with OK.
                            Me.InfoRefresh(Me)
                            ldlgProgress.Close()


                        End If


                    End With

                Else

                    Me.Values.Add(lintJournal_Id)
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                End If

                ' Reached on every path once a row is selected, including after a deletion, so the
                ' dialog never stays open after a choice.
                Me.Close()

            End If

        Catch loError As Exception

            ' Closes the progress window if it was shown, so it does not stay on top once the
            ' error is reported.
            If ldlgProgress.Visible Then
                ldlgProgress.Close()
            End If

            mobjApp.HandleError(loError, Me)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors ctlJournals_Click. InfoDelete is called without rechecking the ID, relying on the
    ''' outer test that it is not 0.
    ''' </summary>
    Private Sub ctlOk_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlOK.Click

        Dim ldlgProgress As New BS_COMM_DIALOGS.DlgProgressIndicator
        Dim lintJournal_Id As Integer
       
        Dim VarResult As System.Windows.Forms.DialogResult

        Try

            ' With nothing selected, pressing OK does nothing and the dialog stays open.
            If ctlJournals.SelectedItems.Count > 0 Then

                lintJournal_Id = CInt(ctlJournals.SelectedItems(0).SubItems(2).Text)
                mintJournal_ID = lintJournal_Id

                '*****************************************************************************************************************
                'Any journal deletions must go through this section of code first because of where the user can have multiple journals open
                'To ensure validation on which JOURNAL TO DELETE
                '******************************************************************************************************************
                If (ctlDeleteSelectedJournal.Checked = True) And (lintJournal_Id <> 0) Then

                    With New BS_CO_Standard.dlgSummary

                        .Values.Add(lintJournal_Id)
                        .Label6.Text = .Label6.Text & " - Are you sure that this is the Journal you want to DELETE"
                        .ctlBTN_DeleteJournal.Visible = True
                        ' *************************************************************
                        'Results info sent back to this dialog from the JournalDeletion in the SUMMARY dialog
                        'The return value is needed for proper deletion.
                        'The journal that is opened gets deleted
                        '***************************************************************
                        VarResult = System.Windows.Forms.DialogResult.OK

                        VarResult = .ShowDialog(Me)


                        If VarResult = System.Windows.Forms.DialogResult.Yes Then

                            ' Shown before InfoDelete starts and closed only after the list has
                            ' been refreshed.
                            ldlgProgress.ctlMessageInfo.Text = "Please wait while contacting www.journalservice.example."
                            ldlgProgress.TopMost = True
                            ldlgProgress.ctlAuto.Enabled = True
                            ldlgProgress.Show()
                            Me.InfoDelete(Me)

                            Me.InfoRefresh(Me)
                            ldlgProgress.Close()


                        End If


                    End With

                Else

                    ' A normal choice returns exactly one ID in Values, paired with an OK result.
                    Me.Values.Add(lintJournal_Id)
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                End If

                Me.Close()

            End If

        Catch loError As Exception

            If ldlgProgress.Visible Then
                ldlgProgress.Close()
            End If

            mobjApp.HandleError(loError, Me)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The first fill happens here, so any close from InfoRefresh takes place while the form is
    ''' loading.
    ''' </summary>
    Private Sub dlgJournalOpen_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
        InfoRefresh(Me)
    End Sub

    ''' <summary>
    ''' Example: with a form Width of 500 and list Left of 8, the new width is 500 - 16 - 10 = 474.
    ''' The height stops 10 pixels above the top of the OK button.
    ''' </summary>
    Private Sub dlgJournalOpen_Resize(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles Me.Resize

        With ctlJournals
            .Width = Me.Width - .Left * 2 - 10
            .Height = ctlOK.Top - .Top - 10
        End With

    End Sub

End Class
