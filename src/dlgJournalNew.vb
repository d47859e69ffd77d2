' Lets the user pick a journal type from the journal type code table, listed by long description.
' Loading calls InfoRefresh, which fills the list and may close the dialog at once. OK adds the
' selection to Values, while Cancel only sets mbolCanceled.
Imports BS_BO_App_Main

Public Class dlgJournalNew
    Inherits BS_CTRL_Base.FormDialog

    ''' <summary>
    ''' Stays False unless Cancel is clicked, so callers can tell a cancel from an OK or an
    ''' automatic close.
    ''' </summary>
    Public mbolCanceled As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        mbolCanceled = False
    End Sub

    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        InfoClear(Me)

        Dim lobjDataView As DataView
        Dim lobjJournal As New BS_DO_App_Main.TBL_CODE_TYPEJOURNAL

        lobjJournal.Populate(System.DBNull.Value)
        lobjDataView = New DataView(lobjJournal.DataSet.CODE_TYPEJOURNAL)
        With lobjDataView
            ' Only the original versions of rows are shown, so rows added since loading are left
            ' out.
            .RowStateFilter = DataViewRowState.OriginalRows
            .Sort = "CODE_DESC_LONG"
        End With

        With ctlJournalType
            .DataSource = .ProcessDataView(lobjDataView, 0, 2, -1, -1)
            .DisplayMember = "ItemData"
            .ValueMember = "ItemIndex"
        End With

        With lobjDataView
            ' With at most one row there is no choice to make, so the dialog selects index 1,
            ' records its value and closes itself.
            If .Count <= 1 Then
                ctlJournalType.SelectedIndex = 1
                Values.Add(CType(ctlJournalType.SelectedValue, String))
                Me.Close()
            End If
        End With

    End Sub

    Private Sub ctlCancel_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlCancel.Click
        Try

            mbolCanceled = True
            Me.Close()

        Catch lobjException As Exception
            ' Errors go to the application's handler instead of escaping the click event.
            mobjApp.HandleError(lobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub ctlOk_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlOK.Click
        Try

            ' The value is stored as a String, and mbolCanceled stays False.
            Values.Add(CType(ctlJournalType.SelectedValue, String))
            Me.Close()

        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        Finally

        End Try
    End Sub

    Private Sub dlgJournalNew_Load(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
        Me.InfoRefresh(Me)
    End Sub
End Class
