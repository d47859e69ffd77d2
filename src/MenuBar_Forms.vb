' Builds a Forms menu with General, Wildlife and Deer submenus holding seven report items, and
' lets a host insert it into a MainMenu. Each item's Click handler creates its own report object
' and passes it to ShowReport. ShowReport shows a progress dialog while a report viewer is created
' and loaded, closes it, then shows the viewer modally over mobjParentForm. The constructor builds
' the whole menu tree, so it is complete before AddMenuItem attaches it. mobjParentForm is public
' and never assigned here, so the host sets it; it serves as the dialog owner and is passed to the
' error handler.
Option Strict On
Option Explicit On 

Imports Microsoft.VisualBasic

Imports BS_BO_App_Main.Global
Imports BS_COMM_DIALOGS
Imports BS_CO_Help.Main

Public Class MenuBar_Forms

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind Click handlers. Only the seven leaf items
    ''' have handlers; the three submenu parents and this top item only open their child lists.
    ''' </summary>
    Protected WithEvents mctlMenuBarItem_Forms As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Deer As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Deer_Harvest As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Deer_Observation As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Deer_Sign As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_General As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_General_Habitat As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_General_Location As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Wildlife As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Wildlife_Harvest As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Forms_Wildlife_Observation As New BS_CTRL_Base.MenuItem

    ''' <summary>
    ''' Owner for the modal report viewer and the form passed to mobjApp.HandleError when report
    ''' display fails.
    ''' </summary>
    Public mobjParentForm As Form

    ''' <summary>
    ''' The order of each AddRange array sets the on-screen order, so the top menu lists General,
    ''' Wildlife, Deer. The ampersand in each Text marks the access-key letter, so Harvest and
    ''' Observation repeat H and O only under different parents.
    ''' </summary>
    Public Sub New()

        ' The Me.ctlMenuBarItem... are WithEvents variables and were
        ' instantiated in their declaration case.

        'Forms 
        mctlMenuBarItem_Forms.Text = "&Forms"
        mctlMenuBarItem_Forms.MenuItems.AddRange(New MenuItem() {Me.mctlMenuBarItem_Forms_General, _
                                                                 Me.mctlMenuBarItem_Forms_Wildlife, _
                                                                 Me.mctlMenuBarItem_Forms_Deer})
        'FormsGeneral
        mctlMenuBarItem_Forms_General.Text = "&General"
        mctlMenuBarItem_Forms_General.MenuItems.AddRange(New MenuItem() {Me.mctlMenuBarItem_Forms_General_Habitat, _
                                                                         Me.mctlMenuBarItem_Forms_General_Location})
        'FormsGeneralHabitat
        mctlMenuBarItem_Forms_General_Habitat.Text = "&Habitat"
        'FormsGeneralLocation
        mctlMenuBarItem_Forms_General_Location.Text = "&Location"
        'FormsWildlife
        mctlMenuBarItem_Forms_Wildlife.Text = "&Wildlife"
        mctlMenuBarItem_Forms_Wildlife.MenuItems.AddRange(New MenuItem() {Me.mctlMenuBarItem_Forms_Wildlife_Harvest, _
                                                                          Me.mctlMenuBarItem_Forms_Wildlife_Observation})
        'FormsWildlifeHarvest
        mctlMenuBarItem_Forms_Wildlife_Harvest.Text = "&Harvest"
        'FormsWildlifeObservation
        mctlMenuBarItem_Forms_Wildlife_Observation.Text = "&Observation"
        'FormsDeer
        mctlMenuBarItem_Forms_Deer.Text = "&Deer"
        mctlMenuBarItem_Forms_Deer.MenuItems.AddRange(New MenuItem() {Me.mctlMenuBarItem_Forms_Deer_Harvest, _
                                                                      Me.mctlMenuBarItem_Forms_Deer_Observation, _
                                                                      Me.mctlMenuBarItem_Forms_Deer_Sign})
        'FormsDeerHarvest
        mctlMenuBarItem_Forms_Deer_Harvest.Text = "&Harvest"
        'FormsDeerObservation
        mctlMenuBarItem_Forms_Deer_Observation.Text = "&Observation"
        'FormsDeerSign
        mctlMenuBarItem_Forms_Deer_Sign.Text = "&Sign"

    End Sub

#End Region

    ''' <summary>
    ''' Inserts the prepared Forms tree as one top-level entry at vintIndex among the host menu's
    ''' existing items; for example, an index of 1 places Forms second, after the first existing
    ''' item.
    ''' </summary>
    Public Sub AddMenuItem(ByVal vobjMenu As MainMenu, ByVal vintIndex As Integer)
        vobjMenu.MenuItems.Add(vintIndex, Me.mctlMenuBarItem_Forms)
    End Sub

    ''' <summary>
    ''' Every click builds a new report instance, so no report state carries over between viewings;
    ''' the other six handlers follow the same pattern with a different report type.
    ''' </summary>
    Private Sub mctlMenuBarItem_Forms_Deer_Harvest_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_Deer_Harvest.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_HARVEST)
    End Sub
    Private Sub mctlMenuBarItem_Forms_Deer_Observation_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_Deer_Observation.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_OBSERVATION)
    End Sub
    Private Sub mctlMenuBarItem_Forms_Deer_Sign_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_Deer_Sign.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_SIGN)
    End Sub
    Private Sub mctlMenuBarItem_Forms_General_Habitat_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_General_Habitat.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_LM_HABITAT)
    End Sub
    Private Sub mctlMenuBarItem_Forms_General_Location_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_General_Location.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_LOCATION)
    End Sub
    Private Sub mctlMenuBarItem_Forms_Wildlife_Harvest_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_Wildlife_Harvest.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_WILDLIFE_GENERAL_HARVEST)
    End Sub
    Private Sub mctlMenuBarItem_Forms_Wildlife_Observation_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Forms_Wildlife_Observation.Click
        Me.ShowReport(New BS_RO_Wildlife_Forms.RPT_WILDLIFE_GENERAL_OBSERVATION)
    End Sub
    ''' <summary>
    ''' Accepts any report object untyped and hands it to the viewer's Report property. The handlers
    ''' pass New expressions, so the ByRef parameter receives a temporary and no caller variable can
    ''' be changed.
    ''' </summary>
    Private Sub ShowReport(ByRef robjRO As Object)
        Dim objProgress As New DlgProgressIndicator

        Try

            ' Show the message.
            objProgress.ctlMessageInfo.Text = "Please wait while the reports are generated."
            ' Keeps the indicator above other windows while the viewer is built, which is the slow
            ' step this dialog covers.
            objProgress.TopMost = True

            ' Start the progress 'bar.
            objProgress.ctlAuto.Enabled = True

            ' Show the progress indicator.
            objProgress.Show()

            ' Creating the viewer and assigning Report happen while the progress dialog is
            ' visible; only after both succeed is the indicator closed.
            Dim dlgFormViewer As New BS_CO_Standard.dlgReportViewer
            dlgFormViewer.Report = robjRO

            ' Close the progress indicator.
            objProgress.Close()

            ' Show the form viewer.
            dlgFormViewer.ShowDialog(mobjParentForm)
            ' A form shown with ShowDialog is not disposed when it closes, so it is released
            ' explicitly once the user dismisses it.
            dlgFormViewer.Dispose()

        Catch exc As Exception
            ' The failure may come before or after the normal Close, so the indicator is closed
            ' only if it is still showing.
            If objProgress.Visible Then objProgress.Close()
            mobjApp.HandleError(exc, mobjParentForm)

        End Try

    End Sub

End Class
