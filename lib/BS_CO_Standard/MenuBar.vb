''' <summary>
''' The menu of an open journal (mintJournal_ID): its Directories and Reports. The journal's window
''' adds it to the main menu of mobjParentForm while it is active and removes it afterwards.
''' </summary>
Public Class MenuBar
    Public mintJournal_ID As Integer
    Public mobjParentForm As System.Windows.Forms.Form

    Protected WithEvents mctlMenuBarItem_Journal As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_TaskTypes As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_Locations As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_People As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_Properties As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_TrackingNos As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_WildlifeTypes As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Reports As New BS_CTRL_Base.MenuItem

    Public Sub New()
        mctlMenuBarItem_Journal.Text = "&Journal"
        mctlMenuBarItem_Journal_Directories.Text = "&Directories"
        mctlMenuBarItem_Journal_Directories_TaskTypes.Text = "&Habitat Task Types"
        mctlMenuBarItem_Journal_Directories_Locations.Text = "&Locations"
        mctlMenuBarItem_Journal_Directories_People.Text = "&People"
        mctlMenuBarItem_Journal_Directories_Properties.Text = "P&roperties"
        mctlMenuBarItem_Journal_Directories_TrackingNos.Text = "&Tracking Numbers"
        mctlMenuBarItem_Journal_Directories_WildlifeTypes.Text = "&Wildlife Types"
        mctlMenuBarItem_Journal_Reports.Text = "&Reports"
        mctlMenuBarItem_Journal_Directories.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Journal_Directories_TaskTypes, _
            mctlMenuBarItem_Journal_Directories_Locations, mctlMenuBarItem_Journal_Directories_People, mctlMenuBarItem_Journal_Directories_Properties, _
            mctlMenuBarItem_Journal_Directories_TrackingNos, mctlMenuBarItem_Journal_Directories_WildlifeTypes})
        mctlMenuBarItem_Journal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Journal_Directories, mctlMenuBarItem_Journal_Reports})
    End Sub

    ''' <summary>
    ''' Puts the journal's menu into the parent's main menu, after Program, Edit and All Journals;
    ''' nothing happens when it is there already.
    ''' </summary>
    Public Sub AddMenuItem()
        Dim lobjMenu As System.Windows.Forms.MainMenu = mobjParentForm.Menu
        If lobjMenu Is Nothing OrElse lobjMenu.MenuItems.Contains(mctlMenuBarItem_Journal) Then Exit Sub
        lobjMenu.MenuItems.Add(Math.Min(3, lobjMenu.MenuItems.Count), mctlMenuBarItem_Journal)
    End Sub

    ''' <summary>
    ''' Takes the journal's menu out of the parent's main menu when it is there (Mono's Remove of an
    ''' item no longer in the menu takes out the item at its former position).
    ''' </summary>
    Public Sub RemoveMenuItem()
        Dim lobjMenu As System.Windows.Forms.MainMenu = mobjParentForm.Menu
        If lobjMenu IsNot Nothing AndAlso lobjMenu.MenuItems.Contains(mctlMenuBarItem_Journal) Then lobjMenu.MenuItems.Remove(mctlMenuBarItem_Journal)
    End Sub

    ''' <summary>Opens the chosen directory, or the reports, of the journal mintJournal_ID.</summary>
    Private Sub mctlMenuBarItem_Journal_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Journal_Directories_TaskTypes.Click, _
        mctlMenuBarItem_Journal_Directories_Locations.Click, mctlMenuBarItem_Journal_Directories_People.Click, mctlMenuBarItem_Journal_Directories_Properties.Click, _
        mctlMenuBarItem_Journal_Directories_TrackingNos.Click, mctlMenuBarItem_Journal_Directories_WildlifeTypes.Click, mctlMenuBarItem_Journal_Reports.Click
        Try
            Dim lfrmDirectory As BS_CO_Wildlife.mdcDirectory
            If vobjSender Is mctlMenuBarItem_Journal_Directories_TaskTypes Then
                lfrmDirectory = New BS_CO_Land_Management.mdcDirTaskType
            ElseIf vobjSender Is mctlMenuBarItem_Journal_Directories_Locations Then
                lfrmDirectory = New BS_CO_Wildlife.mdcDirLocation
            ElseIf vobjSender Is mctlMenuBarItem_Journal_Directories_People Then
                lfrmDirectory = New BS_CO_Wildlife.mdcDirPerson
            ElseIf vobjSender Is mctlMenuBarItem_Journal_Directories_Properties Then
                lfrmDirectory = New BS_CO_Wildlife.mdcDirProperty
            ElseIf vobjSender Is mctlMenuBarItem_Journal_Directories_TrackingNos Then
                lfrmDirectory = New BS_CO_Wildlife.mdcDirTrackingNos
                CType(lfrmDirectory, BS_CO_Wildlife.mdcDirTrackingNos).mbolTypeSelect = True
            ElseIf vobjSender Is mctlMenuBarItem_Journal_Directories_WildlifeTypes Then
                lfrmDirectory = New BS_CO_Wildlife.mdcDirWildlifeType
            Else
                lfrmDirectory = New BS_CO_Wildlife.mdcDirReports
                CType(lfrmDirectory, BS_CO_Wildlife.mdcDirReports).mintJOURNAL_ID = mintJournal_ID
            End If
            lfrmDirectory.Values.Add(mintJournal_ID)
            ' As from the All Journals menu: the directories open a row for editing on double-click.
            lfrmDirectory.mbolListView_DoubleClick_OpenEdit = Not TypeOf lfrmDirectory Is BS_CO_Wildlife.mdcDirReports
            lfrmDirectory.ShowDialog(mobjParentForm)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, mobjParentForm)
        End Try
    End Sub
End Class
