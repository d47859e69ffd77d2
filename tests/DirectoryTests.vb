''' <summary>
''' The directories from the All Journals menu (journal 0) and from an open journal's menu
''' (journal 1, "Home"), on a Land Management product (type 4000).
''' </summary>
Public Class DirectoryTests
    Inherits MainWindowTests

    Public Sub New()
        ' The base is built with product type 4000, the Land Management type that shows the All
        ' Journals menu.
        MyBase.New(4000)
        ' Journal 2, "Other", holds rows that must never appear in journal 1's or the shared
        ' lists.
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID) VALUES (1, 'Home', 1), (2, 'Other', 1)")
    End Sub

    Private Shared Function Listed(ByVal vfrmDirectory As BS_CO_Wildlife.mdcDirectory) As String
        ' Rows are joined by ";" and each row's cells by "|". An empty last cell leaves a trailing
        ' "|".
        Return String.Join(";", vfrmDirectory.ctlList.Items.Cast(Of ListViewItem).Select(Function(o) String.Join("|", o.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text))))
    End Function

    Private Shared Sub Choose(ByVal vfrmDirectory As BS_CO_Wildlife.mdcDirectory, ByVal vstrText As String)
        ' This selects the first row with any cell equal to vstrText, so the names used must be
        ' unique within the list.
        vfrmDirectory.ctlList.Items.Cast(Of ListViewItem).First(Function(o) o.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(x) x.Text = vstrText)).Selected = True
        ' The double-click that loads the selected row for editing is raised only when the
        ' directory has that option set.
        If vfrmDirectory.mbolListView_DoubleClick_OpenEdit Then GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(vfrmDirectory.ctlList, {EventArgs.Empty})
    End Sub

    ''' <summary>Opens the menu path (items split by "|"), the journal's own after opening "Home".</summary>
    Private Function Directory(ByVal vstrPath As String, ByVal vobjAnswer As Action(Of BS_CO_Wildlife.mdcDirectory)) As List(Of String)
        ' Paths under the Journal menu need journal 1 open first, and that adds its own menu.
        If vstrPath.StartsWith("&Journal") Then OpenJournal("Home")
        Using lobjDialogs As New Dialogs(Function(f)
                                             ' Windows other than a directory, such as message
                                             ' boxes, are closed unanswered and kept in Shown.
                                             If Not TypeOf f Is BS_CO_Wildlife.mdcDirectory Then Return False
                                             ' BeginInvoke runs the test's actions inside the
                                             ' directory's own modal loop after the answer
                                             ' returns. The window is closed afterwards so the
                                             ' menu click can return.
                                             f.BeginInvoke(New Action(Sub()
                                                                          vobjAnswer(CType(f, BS_CO_Wildlife.mdcDirectory))
                                                                          f.Close()
                                                                      End Sub))
                                             Return True
                                         End Function)
            ' Each "|"-separated part names one menu level, down to the item that gets clicked.
            Item(vstrPath.Split("|"c)).PerformClick()
            Return lobjDialogs.Shown
        End Using
    End Function

    <Theory>
    <InlineData("&All Journals|&Directories|&Habitat Task Types", "DIR_TASKTYPE", "TASKTYPE_ID", "TASKTYPE_DESC")>
    <InlineData("&Journal|&Directories|&Locations", "DIR_LOCATION", "LOCATION_ID", "LOCATION_NAME")>
    <InlineData("&All Journals|&Directories|&People", "DIR_PERSON", "PERSON_ID", "FIRST_NAME")>
    <InlineData("&Journal|&Directories|P&roperties", "DIR_PROPERTY", "PROPERTY_ID", "PROPERTY_NAME")>
    <InlineData("&All Journals|&Directories|&Tracking Numbers", "DIR_TRACKING_NOS", "TRACKINGNO_ID", "TRACKING_NO")>
    <InlineData("&Journal|&Directories|&Wildlife Types", "DIR_WILDLIFE", "WILDLIFE_ID", "WILDLIFE_NAME")>
    <InlineData("&All Journals|&Reports", "DIR_WILDLIFE_REPORTS", "REPORT_ID", "REPORT_NAME")>
    Public Sub DirectoryAddsChangesAndDeletesRowsOfItsJournal(ByVal vstrPath As String, ByVal vstrTable As String, ByVal vstrKey As String, ByVal vstrName As String)
        ' A location needs a property, and a report its type: each list takes its first choice.
        If vstrTable = "DIR_LOCATION" Then Install.Execute("INSERT INTO DIR_PROPERTY (JOURNAL_ID, PROPERTY_ID, PROPERTY_NAME) VALUES (0, 7, 'Land')")
        ' A shared row (journal 0) and a journal 2 row with the same key test which journals the
        ' directory lists and writes.
        Install.Execute(String.Format("INSERT INTO {0} (JOURNAL_ID, {1}, {2}) VALUES (0, 1, 'Shared'), (2, 1, 'Other')", vstrTable, vstrKey, vstrName))
        Dim lstrListed As String = ""
        Dim lobjShown As List(Of String) = Directory(vstrPath, Sub(d)
                                                                   lstrListed = Listed(d)
                                                                   For Each lstrName As String In New String() {"Alpha", "Gamma"}
                                                                       ' The name box is found by its column name.
                                                                       d.Controls(vstrName).Text = lstrName
                                                                       For Each lctlList As ComboBox In d.Controls.OfType(Of ComboBox)()
                                                                           ' Index 1 takes the first real choice, because index
                                                                           ' 0 is the blank entry.
                                                                           lctlList.SelectedIndex = 1
                                                                       Next
                                                                       d.ctlSave.PerformClick()
                                                                   Next
                                                                   ' Alpha is renamed to Beta and Gamma is deleted, so
                                                                   ' only Beta remains of the two added rows.
                                                                   Choose(d, "Alpha")
                                                                   d.Controls(vstrName).Text = "Beta"
                                                                   d.ctlSave.PerformClick()
                                                                   Choose(d, "Gamma")
                                                                   d.ctlDelete.PerformClick()
                                                               End Sub)
        ' Journal menu paths save under journal 1. All Journals paths save under journal 0.
        Dim lstrJournal As String = If(vstrPath.StartsWith("&Journal"), "1", "0")
        ' A single shown window means the saves and the delete raised no message boxes.
        Assert.Equal(1, lobjShown.Count)
        Assert.Contains("Shared", lstrListed)
        Assert.DoesNotContain("Other", lstrListed)
        ' Ordered by journal and then by name. The Journal path gives 0:Shared, 1:Beta, 2:Other.
        ' The All Journals path puts Beta under 0 alongside Shared.
        Assert.Equal(If(lstrJournal = "1", "0:Shared,1:Beta,2:Other", "0:Beta,0:Shared,2:Other"), _
            Install.Scalar(String.Format("SELECT GROUP_CONCAT(JOURNAL_ID || ':' || {1}) FROM (SELECT * FROM {0} ORDER BY JOURNAL_ID, {1})", vstrTable, vstrName)))
    End Sub

    <Fact>
    Public Sub LocationIsSavedUnderTheChosenPropertyOfItsJournalOrTheSharedOnes()
        ' Each journal gets its own property with key 1, so only the journal column tells them
        ' apart.
        Install.Execute("INSERT INTO DIR_PROPERTY (JOURNAL_ID, PROPERTY_ID, PROPERTY_NAME) VALUES (0, 1, 'Shared land'), (1, 1, 'Home land'), (2, 1, 'Other land')")
        Dim lstrOffered As String = ""
        Dim lstrListed As String = ""
        Dim lobjShown As List(Of String) = Directory("&Journal|&Directories|&Locations", Sub(d)
                                                                                              Dim lctlProperty As ComboBox = CType(d.Controls("PROPERTY_KEY"), ComboBox)
                                                                                              ' The items are read through GetItemText, so the
                                                                                              ' list is compared by the names it displays.
                                                                                              lstrOffered = String.Join(",", lctlProperty.Items.Cast(Of Object).Select(Function(o) lctlProperty.GetItemText(o)))
                                                                                              d.Controls("LOCATION_NAME").Text = "Oak stand"
                                                                                              ' Saving with no property chosen raises the "Please
                                                                                              ' enter the property." message. The test then picks
                                                                                              ' one and saves again.
                                                                                              d.ctlSave.PerformClick()
                                                                                              lctlProperty.SelectedIndex = lctlProperty.FindStringExact("Shared land")
                                                                                              d.ctlSave.PerformClick()
                                                                                              lstrListed = Listed(d)
                                                                                          End Sub)
        ' The list offers a blank first entry, then journal 1's property and the shared one.
        ' Journal 2's property is left out.
        Assert.Equal(",Home land,Shared land", lstrOffered)
        Assert.Contains("MessageBoxForm: Please enter the property.", lobjShown)
        Assert.Equal("Oak stand|Shared land|", lstrListed)
        ' The location belongs to journal 1. Its property key 1 comes from journal 0, recorded in
        ' PROPERTY_JOURNAL_ID.
        Assert.Equal("1|1|0", Install.Scalar("SELECT JOURNAL_ID || '|' || PROPERTY_ID || '|' || PROPERTY_JOURNAL_ID FROM DIR_LOCATION WHERE LOCATION_NAME = 'Oak stand'"))
    End Sub
End Class

''' <summary>The All Journals menu shows for product types 4000 to 4999 only.</summary>
Public Class AllJournalsMenuTests
    <Theory>
    <InlineData(3999, False)>
    <InlineData(4000, True)>
    <InlineData(5000, False)>
    Public Sub AllJournalsShowsOnlyForTheLandManagementProducts(ByVal vintProductType As Integer, ByVal vbolVisible As Boolean)
        Install.Updated()
        ' Types 3999 and 5000 are added so the cases just outside the range can be registered.
        Install.Execute("INSERT INTO REGISTERED_PRODUCT_TYPES VALUES (3999, 'Below', NULL), (5000, 'Above', NULL)")
        Install.Register(vintProductType, Date.Now)
        Using lobjDialogs As New Dialogs
            Dim lfrmMain As New mdpMain
            lfrmMain.Show()
            ' The first menu item titled "&All Journals" is checked for visibility.
            Assert.Equal(vbolVisible, lfrmMain.ctlMainMenu.MenuItems.Cast(Of Windows.Forms.MenuItem).First(Function(o) o.Text = "&All Journals").Visible)
            lfrmMain.Close()
            ' Any window other than the splash fails the case.
            Assert.Empty(lobjDialogs.Shown.Where(Function(o) Not o.StartsWith("dlgSplash")))
        End Using
    End Sub
End Class
