''' <summary>
''' The choice of a tracking number of the type mobjTYPETRACKING_NO, among those of the journal
''' mobjJOURNAL_ID and the shared ones of journal 0. The chosen row's keys are in
''' mobjTrackingNo_ID and mobjTrackingNo_JOURNAL_ID (Nothing for no choice), and InfoSave is
''' raised when the user changes the choice.
''' </summary>
Public Class TrackingNo
    Inherits System.Windows.Forms.UserControl

    Public mobjTYPETRACKING_NO As Object
    Public mobjJOURNAL_ID As Object
    Public mobjTrackingNo_ID As Object
    Public mobjTrackingNo_JOURNAL_ID As Object
    Public WithEvents ctlTrackingNo As New BS_CTRL_Base.ComboBox
    Private mbolLoading As Boolean

    Public Event InfoSave(ByVal vobjSender As Object)

    Public Sub New()
        Size = New Size(312, 28)
        Dim lctlLabel As New BS_CTRL_Base.Label
        lctlLabel.Text = "Tracking Number:"
        lctlLabel.TextAlign = ContentAlignment.MiddleLeft
        lctlLabel.SetBounds(0, 0, 112, 24)
        ctlTrackingNo.DropDownStyle = ComboBoxStyle.DropDownList
        ctlTrackingNo.SetBounds(112, 2, 200, 21)
        ctlTrackingNo.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Controls.Add(lctlLabel)
        Controls.Add(ctlTrackingNo)
    End Sub

    ''' <summary>Lists the journal's tracking numbers, choosing the one the mobjTrackingNo_* fields name.</summary>
    Public Sub InfoRefresh(ByVal vobjSender As Object)
        Dim lobjNumbers As New TBL_DIR_TRACKING_NOS
        lobjNumbers.PopulateWithShared(mobjJOURNAL_ID)
        Dim ltblNumbers As DataTable = lobjNumbers.DataSet.DIR_TRACKING_NOS
        ltblNumbers.Columns.Add("TRACKINGNO_KEY", GetType(String), "Convert(JOURNAL_ID, 'System.String') + ':' + Convert(TRACKINGNO_ID, 'System.String')")
        ltblNumbers.DefaultView.RowFilter = "TYPETRACKINGNO_ID = " & CInt(mobjTYPETRACKING_NO)
        ltblNumbers.DefaultView.Sort = "TRACKING_NO"
        mbolLoading = True
        ctlTrackingNo.DataSource = ctlTrackingNo.ProcessDataView(ltblNumbers.DefaultView, ltblNumbers.Columns("TRACKINGNO_KEY").Ordinal, ltblNumbers.Columns("TRACKING_NO").Ordinal, -1, -1)
        ctlTrackingNo.DisplayMember = "ItemData"
        ctlTrackingNo.ValueMember = "ItemIndex"
        ctlTrackingNo.SelectedIndex = 0
        If mobjTrackingNo_ID IsNot Nothing Then ctlTrackingNo.SelectedValue = mobjTrackingNo_JOURNAL_ID & ":" & mobjTrackingNo_ID
        mbolLoading = False
        TrackingNo_Chosen()
        ctlTrackingNo.ValueOriginal = ctlTrackingNo.Text
    End Sub

    ''' <summary>Clears the choice; the list stays.</summary>
    Public Sub InfoClear()
        mbolLoading = True
        If ctlTrackingNo.Items.Count > 0 Then ctlTrackingNo.SelectedIndex = 0
        mbolLoading = False
        TrackingNo_Chosen()
        ctlTrackingNo.ValueOriginal = ctlTrackingNo.Text
    End Sub

    ''' <summary>True when another tracking number is chosen than was refreshed or cleared.</summary>
    Public Function HasValueChanged() As Boolean
        Return ctlTrackingNo.HasValueChanged()
    End Function

    Private Sub TrackingNo_Chosen()
        Dim lobjKey As Object = ctlTrackingNo.SelectedValue
        mobjTrackingNo_ID = Nothing
        mobjTrackingNo_JOURNAL_ID = Nothing
        If lobjKey IsNot Nothing AndAlso Not IsDBNull(lobjKey) Then
            mobjTrackingNo_JOURNAL_ID = CInt(CStr(lobjKey).Split(":"c)(0))
            mobjTrackingNo_ID = CInt(CStr(lobjKey).Split(":"c)(1))
        End If
    End Sub

    Private Sub ctlTrackingNo_SelectedIndexChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlTrackingNo.SelectedIndexChanged
        If mbolLoading Then Exit Sub
        Try
            TrackingNo_Chosen()
            RaiseEvent InfoSave(Me)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, FindForm())
        End Try
    End Sub
End Class
