' Builds an "All Journals" menu tree with Admin, Directories and Reports branches, inserts its top
' item into a caller's MainMenu, and opens dialogs when its items are clicked. The constructor
' creates every item, nests them and sets their captions. AddMenuItem places the top item in the
' host menu, and DisableMenuItems later recomputes its visibility and enabled state. Each click
' handler builds a dialog, gives it the constant journal ID, shows it modally over mobjParentForm,
' then disposes it. Any exception is passed to mobjApp.HandleError with the same parent form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports BS_BO_App_Main
Imports BS_CTRL_Base
Imports BS_CO_Standard
Imports BS_CO_Wildlife
Imports BS_CO_Land_Management
Imports System.Windows.Forms

Public Class MenuBar_Wildlife

    ''' <summary>
    ''' Constant ID handed to every dialog below, so each one always receives 0 whatever journal may
    ''' be selected elsewhere.
    ''' </summary>
    Private Const mintJournal_ID As Integer = 0
    ''' <summary>
    ''' Owner for ShowDialog and HandleError; it is read only at click time, so it can be assigned
    ''' any time after construction.
    ''' </summary>
    Public mobjParentForm As System.Windows.Forms.Form

#Region "Set Control Values"
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind click handlers to whatever instance each
    ''' field holds; assigning a new item to a field moves its handler to that item.
    ''' </summary>
    Protected WithEvents mctlMenuBarItem_Journal As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Admin_Backup As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_Locations As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_People As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_Properties As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_TaskTypes As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_TrackingNos As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Directories_WildLifeTypes As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Journal_Reports As BS_CTRL_Base.MenuItem
#End Region

    Public Sub New()

        ' This sets up the visibility for the menu item based on product type
        Dim bolEnabled As Boolean = False

        ' Only product type IDs from 4000 up to 4999 show the menu. For example, 4000 and 4999
        ' show it, and 3999 and 5000 hide it. At construction the product type is not loaded yet,
        ' so DisableMenuItems decides it again once it is. Enabling is controlled there too.
        If (mobjApp.PRODUCT_TYPE_ID >= 4000 And mobjApp.PRODUCT_TYPE_ID < 5000) Then bolEnabled = True

        ' Every item is created before any AddRange call, so no collection below receives an
        ' unassigned field.
        mctlMenuBarItem_Journal = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Admin = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Admin_Backup = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories_Locations = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories_People = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories_Properties = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories_TaskTypes = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories_TrackingNos = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Directories_WildLifeTypes = New BS_CTRL_Base.MenuItem
        mctlMenuBarItem_Journal_Reports = New BS_CTRL_Base.MenuItem

        ' mctlMenuBarItem_Journal_Admin
        With mctlMenuBarItem_Journal_Admin.MenuItems
            ' Backup is Admin's only child.
            .AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Journal_Admin_Backup})
        End With

        mctlMenuBarItem_Journal_Admin.Text = "&Admin"

        ' mctlMenuBarItem_Journal_Admin_Backup
        mctlMenuBarItem_Journal_Admin_Backup.Text = "&Backup"

        ' mctlMenuBarItem_Journal
        With mctlMenuBarItem_Journal.MenuItems
            ' Array order is display order, so the submenu reads Admin, Directories, Reports.
            .AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Journal_Admin, mctlMenuBarItem_Journal_Directories, mctlMenuBarItem_Journal_Reports})
        End With
        mctlMenuBarItem_Journal.Text = "&All Journals"
        ' A hidden top item also hides every submenu beneath it, so this one flag gates the whole
        ' tree.
        mctlMenuBarItem_Journal.Visible = bolEnabled

        ' mctlMenuBarItem_Journal_Directories
        With mctlMenuBarItem_Journal_Directories.MenuItems
            ' Display order follows this array, not the field order, so Habitat Task Types appears
            ' first; reorder the array to change the submenu.
            .AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Journal_Directories_TaskTypes, mctlMenuBarItem_Journal_Directories_Locations, mctlMenuBarItem_Journal_Directories_People, mctlMenuBarItem_Journal_Directories_Properties, mctlMenuBarItem_Journal_Directories_TrackingNos, mctlMenuBarItem_Journal_Directories_WildLifeTypes})
        End With

        mctlMenuBarItem_Journal_Directories.Text = "&Directories"

        ' mctlMenuBarItem_Journal_Directories_Locations
        mctlMenuBarItem_Journal_Directories_Locations.Text = "&Locations"

        ' mctlMenuBarItem_Journal_Directories_People
        mctlMenuBarItem_Journal_Directories_People.Text = "&People"

        ' mctlMenuBarItem_Journal_Directories_Properties
        mctlMenuBarItem_Journal_Directories_Properties.Text = "&Properties"

        ' mctlMenuBarItem_Journal_Directories_TaskTypes
        mctlMenuBarItem_Journal_Directories_TaskTypes.Text = "&Habitat Task Types"

        ' mctlMenuBarItem_Journal_Directories_TrackingNos
        mctlMenuBarItem_Journal_Directories_TrackingNos.Text = "&Tracking Numbers"

        ' mctlMenuBarItem_Journal_Directories_WildLifeTypes
        mctlMenuBarItem_Journal_Directories_WildLifeTypes.Text = "&Wildlife Types"

        ' mctlMenuBarItem_Journal_Reports
        mctlMenuBarItem_Journal_Reports.Text = "&Reports"

    End Sub

    Public Sub AddMenuItem(ByVal vobjMenu As MainMenu, ByVal vintIndex As Integer)

        ' The top item is inserted at vintIndex, shifting later items right; an index outside 0 to
        ' the current item count makes Add throw ArgumentOutOfRangeException.
        vobjMenu.MenuItems.Add(vintIndex, mctlMenuBarItem_Journal)

    End Sub

    ''' <summary>
    ''' The reason is matched case-insensitively. Any reason not listed leaves the current state
    ''' unchanged. A Nothing reason throws on ToUpper. Only the top item is toggled, which blocks or
    ''' allows all of its submenus together. Its visibility follows the product type loaded by then.
    ''' </summary>
    Public Sub DisableMenuItems(ByVal vstrReason As String)

        ' The following are valid reasons.
        ' 1. No Journals

        mctlMenuBarItem_Journal.Visible = (mobjApp.PRODUCT_TYPE_ID >= 4000 And mobjApp.PRODUCT_TYPE_ID < 5000)
        ' The reason is upper-cased first, so "Load Failure" becomes "LOAD FAILURE" and disables
        ' the menu, while "disable" matches no case and changes nothing.
        Select Case vstrReason.ToUpper
            Case "ENABLE"
                mctlMenuBarItem_Journal.Enabled = True
            ' Both disabling reasons have the same effect; they differ only in the caller's
            ' wording.
            Case "LOAD FAILURE"
                mctlMenuBarItem_Journal.Enabled = False
            Case "NO JOURNALS"
                mctlMenuBarItem_Journal.Enabled = False
        End Select

    End Sub
#Region "Directories"
#Region "Utilities"

    ''' <summary>
    ''' Backs up the database file into the local directory under a name that carries the click
    ''' time.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Admin_Backup_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Admin_Backup.Click
        Try
            ' The stamp has second resolution in 24-hour form, so two clicks within one second
            ' give the same target name. File.Copy without overwrite then throws IOException, and
            ' a missing source throws FileNotFoundException; both go to HandleError.
            System.IO.File.Copy(mobjApp.DirDatabase & "\BUCKSPY.db", mobjApp.DirLocal & "\BUCKSPY-" & Date.Now.ToString("yyyyMMdd-HHmmss") & ".bak")
        Catch vobjException As Exception
            ' Errors are reported here rather than raised, so a failed click does not escape the
            ' event handler.
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#Region "Locations"
    ''' <summary>
    ''' Each directory handler follows this pattern. The journal ID goes in through Values, and the
    ''' double-click flag is set before ShowDialog because ShowDialog blocks until the dialog
    ''' closes. The dialog is disposed afterwards.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Directories_Locations_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Directories_Locations.Click
        Try
            Dim vcdoDirLocation As New mdcDirLocation
            vcdoDirLocation.Values.Add(mintJournal_ID)
            vcdoDirLocation.mbolListView_DoubleClick_OpenEdit = True
            vcdoDirLocation.ShowDialog(mobjParentForm)
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so Dispose is
            ' needed to release it.
            vcdoDirLocation.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#Region "People"
    ''' <summary>
    ''' Same pattern as Locations, opening the people directory.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Directories_People_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Directories_People.Click
        Try
            Dim vcdoDirPerson As New mdcDirPerson
            vcdoDirPerson.Values.Add(mintJournal_ID)
            vcdoDirPerson.mbolListView_DoubleClick_OpenEdit = True
            vcdoDirPerson.ShowDialog(mobjParentForm)
            vcdoDirPerson.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Same pattern as Locations, opening the properties directory.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Directories_Properties_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Directories_Properties.Click
        Try
            Dim vcdoDirProperty As New mdcDirProperty
            vcdoDirProperty.Values.Add(mintJournal_ID)
            vcdoDirProperty.mbolListView_DoubleClick_OpenEdit = True
            vcdoDirProperty.ShowDialog(mobjParentForm)
            vcdoDirProperty.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#Region "Task Types"
    Private Sub mctlMenuBarItem_Journal_Directories_TaskTypes_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Directories_TaskTypes.Click
        Try
            ' This type is qualified with the Land Management namespace; the other dialog types
            ' resolve through the Imports.
            Dim vcdoDirTaskType As New BS_CO_Land_Management.mdcDirTaskType
            vcdoDirTaskType.Values.Add(mintJournal_ID)
            vcdoDirTaskType.mbolListView_DoubleClick_OpenEdit = True
            vcdoDirTaskType.ShowDialog(mobjParentForm)
            vcdoDirTaskType.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#Region "Tracking Numbers"
    Private Sub mctlMenuBarItem_Journal_Directories_TrackingNos_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Directories_TrackingNos.Click
        Try
            Dim vcdoDirTrackingNos As New mdcDirTrackingNos
            vcdoDirTrackingNos.Values.Add(mintJournal_ID)
            vcdoDirTrackingNos.mbolListView_DoubleClick_OpenEdit = True
            ' Tracking Numbers is the only dialog that also sets mbolTypeSelect, and it is set
            ' before the dialog is shown.
            vcdoDirTrackingNos.mbolTypeSelect = True
            vcdoDirTrackingNos.ShowDialog(mobjParentForm)
            vcdoDirTrackingNos.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#Region "WildLife Types"
    ''' <summary>
    ''' Same pattern as Locations, opening the wildlife types directory.
    ''' </summary>
    Private Sub mctlMenuBarItem_Journal_Directories_WildlifeTypes_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Directories_WildLifeTypes.Click
        Try
            Dim vcdoDirWildlifeType As New mdcDirWildlifeType
            vcdoDirWildlifeType.Values.Add(mintJournal_ID)
            vcdoDirWildlifeType.mbolListView_DoubleClick_OpenEdit = True
            vcdoDirWildlifeType.ShowDialog(mobjParentForm)
            vcdoDirWildlifeType.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region
#End Region
#Region "Reports"
    Private Sub mctlMenuBarItem_Journal_Reports_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Journal_Reports.Click
        Try
            Dim vcdoDirReports As New mdcDirReports
            ' Reports takes the journal ID twice, as mintJOURNAL_ID and through Values, and unlike
            ' the directory dialogs it leaves the double-click flag unset.
            vcdoDirReports.mintJOURNAL_ID = mintJournal_ID
            vcdoDirReports.Values.Add(mintJournal_ID)
            vcdoDirReports.ShowDialog(mobjParentForm)
            vcdoDirReports.Dispose()
        Catch vobjException As Exception
            mobjApp.HandleError(vobjException, mobjParentForm)
        Finally
        End Try
    End Sub
#End Region

End Class
