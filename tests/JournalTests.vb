''' <summary>The journal program started on an updated database, registered as a product of a given type.</summary>
Public MustInherit Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' The main window under test. The constructor creates and shows it and Dispose closes it, so
    ''' each test instance xUnit makes gets its own window.
    ''' </summary>
    Protected mfrmMain As mdpMain

    ''' <summary>
    ''' Prepares the database and registers the product type with today's date before the window is
    ''' created, so the window starts on a registered install. Showing happens inside a Dialogs
    ''' scope that has no answer function.
    ''' </summary>
    Protected Sub New(ByVal vintProductType As Integer)
        Install.Updated()
        Install.Register(vintProductType, Date.Now)
        mfrmMain = New mdpMain
        Using lobjDialogs As New Dialogs
            mfrmMain.Show()
        End Using
    End Sub

    ''' <summary>
    ''' Closing runs inside a Dialogs scope, as the showing did, so windows raised while the main
    ''' window and its journals close come under it too.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using lobjDialogs As New Dialogs
            mfrmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Walks the menu path one level at a time, matching each text exactly with its &amp; marker.
    ''' First throws InvalidOperationException when a level has no such item, and an empty path
    ''' returns Nothing. Example: ("&amp;Program", "&amp;Open Journal") finds Program among the top
    ''' items, then Open Journal among its children.
    ''' </summary>
    Protected Function Item(ByVal ParamArray vastrPath() As String) As Windows.Forms.MenuItem
        Dim lobjItems As Menu.MenuItemCollection = mfrmMain.ctlMainMenu.MenuItems
        Dim lobjItem As Windows.Forms.MenuItem = Nothing
        For Each lstrText As String In vastrPath
            lobjItem = lobjItems.Cast(Of Windows.Forms.MenuItem).First(Function(o) o.Text = lstrText)
            lobjItems = lobjItem.MenuItems
        Next
        Return lobjItem
    End Function

    ''' <summary>Program > Open Journal, choosing vstrName in the list (with vbolDelete ticked).</summary>
    Protected Function OpenJournal(ByVal vstrName As String, Optional ByVal vobjAnswer As Func(Of Form, Boolean) = Nothing, Optional ByVal vbolDelete As Boolean = False) As List(Of String)
        ' Only dlgJournalOpen is answered here: the delete box is set first, then the row whose
        ' text equals vstrName is selected (First throws if it is absent). Every other window goes
        ' to vobjAnswer, and counts as unanswered when that is Nothing or returns False.
        Using lobjDialogs As New Dialogs(Function(f)
                                             If TypeOf f Is dlgJournalOpen Then
                                                 Dim lfrmOpen As dlgJournalOpen = CType(f, dlgJournalOpen)
                                                 lfrmOpen.ctlDeleteSelectedJournal.Checked = vbolDelete
                                                 lfrmOpen.ctlJournals.Items.Cast(Of ListViewItem).First(Function(o) o.Text = vstrName).Selected = True
                                                 ' Clicked from the dialog's own loop, so that the windows it opens are answered too.
                                                 lfrmOpen.BeginInvoke(New Action(AddressOf lfrmOpen.ctlOK.PerformClick))
                                                 Return True
                                             End If
                                             Return vobjAnswer IsNot Nothing AndAlso vobjAnswer(f)
                                         End Function)
            ' The click opens the dialog and, through the answer above, whatever follows it; Shown
            ' is read before the scope ends.
            Item("&Program", "&Open Journal").PerformClick()
            Return lobjDialogs.Shown
        End Using
    End Function

    Protected Function Journals() As String
        ' Tags of the open journal windows in MdiChildren order, joined by commas; empty when none
        ' is open. The tests expect "JOURNAL:" and the id, in opening order even after another
        ' window is activated.
        Return String.Join(",", mfrmMain.MdiChildren.Select(Function(o) CStr(o.Tag)))
    End Function
End Class

''' <summary>New Journal, Open Journal (password, delete), the journal window and the Edit menu.</summary>
Public Class JournalTests
    Inherits MainWindowTests

    Public Sub New()
        ' Every test in this class starts with product type 2000 registered.
        MyBase.New(2000)
    End Sub

    <Fact>
    Public Sub NewJournalInsertsTheRowAndOpensItsWindow()
        ' Answers the type chooser with the Deer Journal entry. The properties window lives in
        ' another assembly, so it is matched by full type name and driven late-bound through
        ' Object to name the journal North Woods.
        Using lobjDialogs As New Dialogs(Function(f)
                                             If TypeOf f Is dlgJournalNew Then
                                                 Dim lfrmNew As dlgJournalNew = CType(f, dlgJournalNew)
                                                 lfrmNew.ctlJournalType.SelectedIndex = lfrmNew.ctlJournalType.FindStringExact("Deer Journal")
                                                 lfrmNew.ctlOK.PerformClick()
                                             ElseIf f.GetType.FullName = "BS_CO_Wildlife_Deer.dlgProperties" Then
                                                 Dim lobjProperties As Object = f
                                                 lobjProperties.ctlName.Text = "North Woods"
                                                 lobjProperties.ctlOK.PerformClick()
                                             End If
                                             Return True
                                         End Function)
            ' With no journal in the database, Open Journal starts disabled; it is expected to be
            ' enabled once one exists.
            Assert.False(Item("&Program", "&Open Journal").Enabled)
            Item("&Program", "&New Journal").PerformClick()
            Assert.Equal({"dlgJournalNew: Select Type of Journal", "dlgProperties: New Journal"}, lobjDialogs.Shown)
        End Using
        ' Id, type and password joined by bars: "1|1|" means journal row 1, the Deer Journal
        ' type's id 1, and no password, since IFNULL turns NULL into an empty string.
        Assert.Equal("1|1|", Install.Scalar("SELECT JOURNAL_ID || '|' || TYPEJOURNAL_ID || '|' || IFNULL(PASSWORD, '') FROM APP_JOURNAL WHERE NAME_OF_JOURNAL = 'North Woods'"))
        Assert.Equal("JOURNAL:1", Journals())
        ' The window's caption is the journal's name.
        Assert.Equal("North Woods", mfrmMain.MdiChildren(0).Text)
        Assert.True(Item("&Program", "&Open Journal").Enabled)
        ' While a journal window is open, the main menu carries a &Journal menu in fourth place.
        ' After all windows close it is gone again, as the last test checks.
        Assert.Equal("&Journal", mfrmMain.ctlMainMenu.MenuItems(3).Text)

        ' The windows come from the chosen type's assembly and namespace, here one that has none.
        Install.Execute("INSERT INTO CODE_TYPEJOURNAL VALUES (3, 'Elk', 'Elk Journal', 'BS_CO_Wildlife_Deer.dll', 'BS_CO_Wildlife_Elk')")
        Using lobjDialogs As New Dialogs(Function(f)
                                             If TypeOf f Is dlgJournalNew Then
                                                 Dim lfrmNew As dlgJournalNew = CType(f, dlgJournalNew)
                                                 lfrmNew.ctlJournalType.SelectedIndex = lfrmNew.ctlJournalType.FindStringExact("Elk Journal")
                                                 lfrmNew.ctlOK.PerformClick()
                                             End If
                                             ' Only the type chooser is answered, so the error
                                             ' that follows is recorded as the second shown
                                             ' window.
                                             Return TypeOf f Is dlgJournalNew
                                         End Function)
            Item("&Program", "&New Journal").PerformClick()
            Assert.Equal(2, lobjDialogs.Shown.Count)
            Assert.EndsWith("Unable to instanciate the properties window for the 'Elk' journal.", lobjDialogs.Shown(1))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAnOpenJournalBringsItsWindowForward()
        ' Rows are inserted directly, so no New Journal dialog is involved.
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID) VALUES (1, 'East', 1), (2, 'West', 1)")
        OpenJournal("East")
        OpenJournal("West")
        Assert.Equal("West", mfrmMain.ActiveMdiChild.Text)
        ' Opening East again shows only the open dialog, creates no second window and makes East
        ' active.
        Assert.Equal({"dlgJournalOpen: Open Journal ..."}, OpenJournal("East"))
        Assert.Equal("JOURNAL:1,JOURNAL:2", Journals())
        Assert.Equal("East", mfrmMain.ActiveMdiChild.Text)
    End Sub

    <Fact>
    Public Sub AutoArrangeCascadesTheOtherWindowsEachOverTheOneAboveAndTheActiveOneOnTop()
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID) VALUES (1, 'East', 1), (2, 'West', 1), (3, 'North', 1)")
        ' East is opened twice: the last call only activates it, so it ends as the active window
        ' while three windows exist.
        For Each lstrName As String In New String() {"East", "West", "North", "East"}
            OpenJournal(lstrName)
        Next
        Item("&Window", "&Auto Arrange Windows").PerformClick()
        ' The MDI client is the single MdiClient among the main window's controls; its Controls
        ' are read in their collection order.
        Dim lobjClient As MdiClient = mfrmMain.Controls.OfType(Of MdiClient).Single
        ' Expected order and Top values: East first at 36, then North at 12 and West at 0, so the
        ' active window heads the collection and sits lowest.
        Assert.Equal("East 36,North 12,West 0", String.Join(",", lobjClient.Controls.Cast(Of Form).Select(Function(o) o.Text & " " & o.Top)))
        Assert.Equal("East", mfrmMain.ActiveMdiChild.Text)
    End Sub

    <Fact>
    Public Sub OnlyTheRightPasswordOpensTheJournal()
        ' Secret has the password doe and Open has none; the loop tries the wrong word buck first,
        ' then doe.
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID, PASSWORD) VALUES (1, 'Secret', 1, 'doe'), (2, 'Open', 1, NULL)")
        For Each lstrPassword As String In New String() {"buck", "doe"}
            Dim lstrTyped As String = lstrPassword
            Dim lobjShown As List(Of String) = OpenJournal("Secret", Function(f)
                                                                          ' Only the password window, matched by type name
                                                                          ' since its type is not referenced here, is
                                                                          ' answered; every other window returns False.
                                                                          If f.GetType.Name <> "dlgPasswordEntry" Then Return False
                                                                          Dim lobjPassword As Object = f
                                                                          lobjPassword.ctlPassword.Text = lstrTyped
                                                                          ' OK is clicked from the window's message loop and
                                                                          ' Close follows it, so the window ends whatever the
                                                                          ' OK handler did.
                                                                          f.BeginInvoke(New Action(Sub()
                                                                                                       lobjPassword.ctlOK.PerformClick()
                                                                                                       f.Close()
                                                                                                   End Sub))
                                                                          Return True
                                                                      End Function)
            ' After buck the refusal message is shown and no journal window opens; after doe no
            ' refusal appears and journal 1 opens.
            If lstrTyped = "buck" Then
                Assert.Contains("MessageBoxForm: The password is not correct.", lobjShown)
                Assert.Equal("", Journals())
            Else
                Assert.DoesNotContain("MessageBoxForm: The password is not correct.", lobjShown)
                Assert.Equal("JOURNAL:1", Journals())
            End If
        Next
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheJournalsRowsFromEveryTableAndKeepsTheOthers()
        ' Tables expected to keep journal 1's row after the delete; every other table with a
        ' JOURNAL_ID column must lose it.
        Dim lastrNotNamed() As String = {"APP_JOURNAL_TEMPORARYINFO", "DIR_PROPERTY_WEATHER_FORECAST", "DIR_PROPERTY_WEATHER_DAILY", "DIR_PROPERTY_WEATHER_HOURLY"}
        Dim lobjTables As New DataSet
        [Global].mobjConnection.Database.ExecuteDataset([Global].mobjConnection.Database.CreateCommand( _
            "SELECT name FROM sqlite_master m WHERE type = 'table' AND EXISTS (SELECT 1 FROM pragma_table_info(m.name) WHERE name = 'JOURNAL_ID')"), lobjTables, "T")
        ' APP_JOURNAL itself is left out and checked on its own after the delete.
        Dim lastrTables() As String = lobjTables.Tables(0).Rows.Cast(Of DataRow).Select(Function(o) CStr(o(0))).Where(Function(o) o <> "APP_JOURNAL").ToArray
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID) VALUES (1, 'Gone', 1), (2, 'Kept', 1)")
        ' Each table gets a row for journals 0, 1 and 2, so the delete must hit id 1 only and
        ' leave its neighbours on both sides; journal 0 has no APP_JOURNAL row.
        For lintJournal As Integer = 0 To 2
            For Each lstrTable As String In lastrTables
                Install.Execute("INSERT INTO " & lstrTable & " (JOURNAL_ID) VALUES (" & lintJournal & ")")
            Next
            For Each lstrImages As String In New String() {"APP_ENTRY_JOURNAL_IMAGES", "DIR_PROPERTY_IMAGES"}
                ' The image ids are the journal number followed by 1 or 2: journal 2 gets 21 and
                ' 22, journal 1 gets 11 and 12, and journal 0 gets 01 and 02, which SQLite reads
                ' as 1 and 2. The UPDATE reaches the row inserted for this journal just above.
                Install.Execute(String.Format("UPDATE {0} SET IMAGE_ORIGINAL = {1}1, IMAGE_THUMBNAIL = {1}2 WHERE JOURNAL_ID = {1}; " & _
                    "INSERT INTO {0}_ORIGINAL (IMAGE_ID) VALUES ({1}1); INSERT INTO {0}_THUMBNAIL (IMAGE_ID) VALUES ({1}2)", lstrImages, lintJournal))
            Next
        Next

        ' Opens Gone with the delete box ticked; the summary window that follows is confirmed
        ' through its delete button.
        Dim lobjShown As List(Of String) = OpenJournal("Gone", Function(f)
                                                                   If TypeOf f Is BS_CO_Standard.dlgSummary Then CType(f, BS_CO_Standard.dlgSummary).ctlBTN_DeleteJournal.PerformClick()
                                                                   Return TypeOf f Is BS_CO_Standard.dlgSummary
                                                               End Function, True)

        Assert.Contains("dlgSummary: Journal Summary", lobjShown)
        ' The journal's own row is gone.
        Assert.Equal(0L, Install.Scalar("SELECT COUNT(*) FROM APP_JOURNAL WHERE JOURNAL_ID = 1"))
        For Each lstrTable As String In lastrTables
            ' Each count carries the table name, so a failure names the table: exempt tables
            ' expect 1, the rest 0.
            Assert.Equal(If(lastrNotNamed.Contains(lstrTable), "1", "0") & "," & lstrTable, Install.Scalar("SELECT COUNT(*) || ',' || '" & lstrTable & "' FROM " & lstrTable & " WHERE JOURNAL_ID = 1"))
            ' Both neighbours, journals 0 and 2, stay in every table.
            Assert.Equal("2," & lstrTable, Install.Scalar("SELECT COUNT(*) || ',' || '" & lstrTable & "' FROM " & lstrTable & " WHERE JOURNAL_ID IN (0, 2)"))
        Next
        For Each lstrImages As String In New String() {"APP_ENTRY_JOURNAL_IMAGES", "DIR_PROPERTY_IMAGES"}
            ' Of the ids 1, 11, 21 and 2, 12, 22, only journal 1's 11 and 12 must go, leaving
            ' "1,21:2,22".
            Assert.Equal(lstrImages & ":1,21:2,22", lstrImages & ":" & Install.Scalar("SELECT (SELECT GROUP_CONCAT(IMAGE_ID) FROM " & lstrImages & "_ORIGINAL) || ':' || (SELECT GROUP_CONCAT(IMAGE_ID) FROM " & lstrImages & "_THUMBNAIL)"))
        Next
    End Sub

    <Fact>
    Public Sub EditDeleteRemovesTheSelectionOrTheNextCharacterAndTheNotesAreSavedOnClose()
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID) VALUES (1, 'Notes', 1)")
        OpenJournal("Notes")
        ' The notes box is expected to be the first control of the journal window.
        Dim lobjNotes As TextBox = CType(mfrmMain.ActiveMdiChild.Controls(0), TextBox)
        lobjNotes.Text = "abcdef"
        ' Worked cases: with the caret at 5 in abcdef, f is deleted. A selection of bc from 1 is
        ' removed, leaving ade with the caret at 1. With the caret at the end (3), nothing is
        ' deleted.
        lobjNotes.Select(5, 0)
        Item("&Edit", "&Delete").PerformClick()
        Assert.Equal("abcde", lobjNotes.Text)
        lobjNotes.Select(1, 2)
        Item("&Edit", "&Delete").PerformClick()
        Assert.Equal("ade", lobjNotes.Text)
        Assert.Equal(1, lobjNotes.SelectionStart)
        lobjNotes.Select(3, 0)
        Item("&Edit", "&Delete").PerformClick()
        Assert.Equal("ade", lobjNotes.Text)

        ' Closing all windows must save the notes into the journal's COMMENT column and remove the
        ' &Journal menu again.
        Item("&Window", "&Close All Windows").PerformClick()
        Assert.Equal("", Journals())
        Assert.Equal("ade", Install.Scalar("SELECT COMMENT FROM APP_JOURNAL WHERE JOURNAL_ID = 1"))
        Assert.Equal("&Program,&Edit,&All Journals,&Forms,&Window,&Help", String.Join(",", mfrmMain.ctlMainMenu.MenuItems.Cast(Of Windows.Forms.MenuItem).Select(Function(o) o.Text)))
    End Sub
End Class
