''' <summary>Activation and purchase against the licence service stand-in, and the code boxes' rules.</summary>
Public Class LicenceTests
    Implements IClassFixture(Of LicenceService)

    Private Const mstrCode As String = "1234ABCD-1111-2222-3333-AAAAAABBBBBB"
    Private ReadOnly mobjService As LicenceService

    ''' <summary>
    ''' xUnit hands in the one LicenceService fixture shared by every test of this class, so one
    ''' service process serves them all.
    ''' </summary>
    Public Sub New(ByVal vobjService As LicenceService)
        mobjService = vobjService
    End Sub

    <Fact>
    Public Sub StartWithoutRegistrationRefusesAnUnknownCodeAndKeepsTheJournalDisabled()
        ' Nothing is registered, so starting the main window is expected to open the activation
        ' dialog.
        Install.Updated()
        mobjService.Use()
        Dim lfrmDialog As dlgProductActivation = Nothing
        Dim lstrShown As String = StartAndOk(Of dlgProductActivation)(lfrmDialog)

        Assert.Contains("MessageBoxForm: Product activation refused: the licence service knows no product code " & mstrCode & ".", lstrShown)
        ' The refusal leaves the updater's product GUID empty.
        Assert.Equal("", lfrmDialog.mobjUpdater.mstrProduct_GUID)
    End Sub

    <Fact>
    Public Sub StartWithExpiredTrialRefusesAnUnknownPurchaseCode()
        Install.Updated()
        ' A trial registered 30 days ago; the start is expected to ask for a purchase instead.
        Install.Register(1000, Date.Now.AddDays(-30))
        mobjService.Use()
        Dim lfrmDialog As dlgProductPurchase = Nothing
        Dim lstrShown As String = StartAndOk(Of dlgProductPurchase)(lfrmDialog)

        Assert.Contains("MessageBoxForm: Product activation refused: the licence service knows no product code " & mstrCode & ".", lstrShown)
        Assert.Equal("", lfrmDialog.mobjUpdater.mstrProduct_GUID)
    End Sub

    <Fact>
    Public Sub UnreachableServiceIsReportedAsTheNetworkError()
        Install.Updated()
        ' Points the settings at a local port where the connection is expected to fail, instead of
        ' at the fixture's service.
        Install.Settings().Write("appsettings", "LICENCE_SERVICE_URL", "http://127.0.0.1:9/")
        Dim lfrmDialog As dlgProductActivation = Nothing
        Dim lstrShown As String = StartAndOk(Of dlgProductActivation)(lfrmDialog)

        ' The network error's status name is shown, with neither the service's refusal text nor
        ' the generic failure text, and exactly one error file is written.
        Assert.Contains("ConnectFailure", lstrShown)
        Assert.DoesNotContain("licence service", lstrShown)
        Assert.DoesNotContain("Product activation FAILED.", lstrShown)
        Assert.Equal(1, IO.Directory.GetFiles(IO.Path.Combine(Install.DirLocal, "ERRORS")).Length)
    End Sub

    <Fact>
    Public Sub OkIsEnabledOnlyForACompleteCodeOrATrialChoice()
        Install.Fresh()
        Dim lobjEnabled As New List(Of Boolean)
        ' Records OK's state after each step, expected in this order: no code, 30 characters (last
        ' box empty), full code, cleared boxes, trial Yes, trial No.
        Using lobjDialogs As New Dialogs(Function(vfrmForm)
                                             Dim lfrmDialog = TryCast(vfrmForm, dlgProductActivation)
                                             If lfrmDialog Is Nothing Then Return False
                                             lobjEnabled.Add(lfrmDialog.ctlBTN_Ok.Enabled)
                                             TypeCode(lfrmDialog, mstrCode.Substring(0, 30))
                                             lobjEnabled.Add(lfrmDialog.ctlBTN_Ok.Enabled)
                                             TypeCode(lfrmDialog, mstrCode)
                                             lobjEnabled.Add(lfrmDialog.ctlBTN_Ok.Enabled)
                                             TypeCode(lfrmDialog, "")
                                             lobjEnabled.Add(lfrmDialog.ctlBTN_Ok.Enabled)
                                             lfrmDialog.ctlTrial_Yes.Checked = True
                                             lobjEnabled.Add(lfrmDialog.ctlBTN_Ok.Enabled)
                                             lfrmDialog.ctlTrial_No.Checked = True
                                             lobjEnabled.Add(lfrmDialog.ctlBTN_Ok.Enabled)
                                             lfrmDialog.Close()
                                             Return True
                                         End Function)
            ' Shown modally; the answer above runs while it is open and closes it.
            Call New dlgProductActivation().ShowDialog()
        End Using
        Assert.Equal({False, False, True, False, True, False}, lobjEnabled)
    End Sub

    <Fact>
    Public Sub PasteFillsTheBoxesOnlyWithA36CharacterCode()
        Install.Fresh()
        Dim lobjBoxes As New List(Of String)
        Using lobjDialogs As New Dialogs(Function(vfrmForm)
                                             Dim lfrmDialog = TryCast(vfrmForm, dlgProductActivation)
                                             If lfrmDialog Is Nothing Then Return False
                                             ' Lower case with surrounding spaces: the boxes are
                                             ' expected to hold the code trimmed and upper-cased,
                                             ' with OK enabled.
                                             Clipboard.SetText(" " & mstrCode.ToLower & " ")
                                             Raise(lfrmDialog, "OnKeyDown", Keys.Control Or Keys.V)
                                             lobjBoxes.Add(Code(lfrmDialog) & " " & lfrmDialog.ctlBTN_Ok.Enabled)
                                             ' 35 characters, one short in the last part: the
                                             ' paste must be ignored and the boxes keep the
                                             ' earlier code.
                                             Clipboard.SetText("FFFFFFFF-1111-2222-3333-AAAAAABBBBB")
                                             Raise(lfrmDialog, "OnKeyDown", Keys.Control Or Keys.V)
                                             lobjBoxes.Add(Code(lfrmDialog))
                                             lfrmDialog.Close()
                                             Return True
                                         End Function)
            Call New dlgProductActivation().ShowDialog()
        End Using
        Assert.Equal({"1234ABCD 1111 2222 3333 AAAAAA BBBBBB True", "1234ABCD 1111 2222 3333 AAAAAA BBBBBB"}, lobjBoxes)
    End Sub

    ''' <summary>
    ''' Starts the main window; when the dialog of type T opens, types the code and clicks OK
    ''' (the message boxes are closed). Then no product but the test's own is registered and the
    ''' journal items are disabled. The windows shown; the dialog in rfrmDialog.
    ''' </summary>
    Private Function StartAndOk(Of T As Form)(ByRef rfrmDialog As T) As String
        Dim lfrmDialog As T = Nothing
        ' Only the dialog of type T is answered; the code is typed before OK is queued.
        Using lobjDialogs As New Dialogs(Function(vfrmForm)
                                             If Not TypeOf vfrmForm Is T Then Return False
                                             lfrmDialog = DirectCast(vfrmForm, T)
                                             TypeCode(lfrmDialog, mstrCode)
                                             ' Clicked after this answer returns, so that the answers go on meanwhile.
                                             Dim lbtnOk As Button = DirectCast(lfrmDialog.Controls.Find("ctlBTN_Ok", True)(0), Button)
                                             lfrmDialog.BeginInvoke(New MethodInvoker(AddressOf lbtnOk.PerformClick))
                                             Return True
                                         End Function)
            ' The asserts below rely on the dialog having appeared and been answered during Show.
            Dim lfrmMain As New mdpMain
            lfrmMain.Show()
            Dim lobjNewJournal As MenuItem = lfrmMain.ctlMainMenu.MenuItems(0).MenuItems(0)
            Assert.Equal("&New Journal", lobjNewJournal.Text)
            Assert.False(lobjNewJournal.Enabled)
            ' The refused or failed activation must register nothing beyond the test's own product
            ' row.
            Assert.Equal(0L, Install.Scalar("SELECT COUNT(*) FROM REGISTERED_PRODUCT WHERE PRODUCT_GUID <> 'TEST0000-0000-0000-0000-000000000000'"))
            lfrmMain.Close()
            rfrmDialog = lfrmDialog
            Return String.Join(Environment.NewLine, lobjDialogs.Shown)
        End Using
    End Function

    ''' <summary>Puts the code's six parts in the boxes, the last as typed (its key-up handler runs).</summary>
    Private Shared Sub TypeCode(ByVal vfrmDialog As Form, ByVal vstrCode As String)
        ' Mid is 1-based and skips the dashes at 9, 14, 19 and 24, so a full code splits into
        ' 1234ABCD, 1111, 2222, 3333, AAAAAA, BBBBBB. Past the end of the text Mid returns an
        ' empty string, so shorter codes leave the later boxes empty.
        Dim lastrParts() As String = {Mid(vstrCode, 1, 8), Mid(vstrCode, 10, 4), Mid(vstrCode, 15, 4), Mid(vstrCode, 20, 4), Mid(vstrCode, 25, 6), Mid(vstrCode, 31, 6)}
        For lintIndex As Integer = 1 To 6
            vfrmDialog.Controls.Find("ctlProdoctCode_" & lintIndex, True)(0).Text = lastrParts(lintIndex - 1)
        Next
        ' A key-up in the last box makes the dialog check the boxes again, as typing would.
        Raise(vfrmDialog.Controls.Find("ctlProdoctCode_6", True)(0), "OnKeyUp", Keys.B)
    End Sub

    Private Shared Function Code(ByVal vfrmDialog As Form) As String
        Return String.Join(" ", Enumerable.Range(1, 6).Select(Function(i) vfrmDialog.Controls.Find("ctlProdoctCode_" & i, True)(0).Text))
    End Function

    ''' <summary>Raises a key event of the control as a key press would.</summary>
    Private Shared Sub Raise(ByVal vctlControl As Control, ByVal vstrEvent As String, ByVal vintKeys As Keys)
        ' OnKeyDown and OnKeyUp are protected, so they are fetched by reflection from Control;
        ' invoking that base MethodInfo still dispatches to the control's own override.
        GetType(Control).GetMethod(vstrEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(vctlControl, New Object() {New KeyEventArgs(vintKeys)})
    End Sub
End Class
