' Collects wildlife search criteria (estimated age, antler score range and sex) from the dialog's
' controls and publishes them through public fields that the caller reads after the dialog closes.
' On load the inputs are reset and the sex list is rebuilt. OK parses the inputs into those fields
' before setting the OK result, while Cancel only closes. Exceptions from either button are passed
' to the application's error handler. Fields with no matching control are reset to Nothing on each
' OK.
Imports BS_BO_App_Main

Public Class dlgInfoBookScarpSearch_DD
    Inherits BS_CTRL_Base.FormMDIChild

#Region "Public Constants"
#End Region

#Region "Private Data Members"
#End Region

#Region "Public Attributes"
    'Public attributes for information specific to some of the more custom
    'and complicated data.
    Public mintJournal_ID As Integer

    'Values for form that will display for what the user searched on.
    Public mobjValue_AGE As Object = Nothing
    Public mobjValue_ANTLERSCORE_MAX As Object = Nothing
    Public mobjValue_ANTLERSCORE_MIN As Object = Nothing
    Public mobjValue_DateStart, mobjValue_DateEnd As Object
    Public mobjValue_TypeEntry As Object = Nothing
    Public mobjValue_LOCATION_ID As Object = Nothing
    Public mobjValue_PERSON_ID As Object = Nothing
    Public mobjValue_PERSON_JOURNAL_ID As Object = Nothing
    Public mobjValue_PROPERTY_ID As Object = Nothing
    Public mobjValue_PROPERTY_JOURNAL_ID As Object = Nothing
    Public mobjValue_SEX As Object = Nothing
    Public mobjValue_TRACKINGNO_ID As Object = Nothing
    Public mobjValue_TRACKINGNO_JOURNAL_ID As Object = Nothing
    Public mobjValue_WILDLIFETYPE_ID As Object = Nothing
    Public mobjValue_WILDLIFETYPE_JOURNAL_ID As Object = Nothing
#End Region

    ''' <summary>
    ''' The base form requires this override, but it is empty here, so the call to it from Load does
    ''' nothing before Update_Control runs.
    ''' </summary>
    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
    End Sub
#Region "Form and Control Events"


    Private Sub ctlCancel_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlCancel.Click
        Try
            Me.Close()

		Catch oException As Exception
			Call mobjApp.HandleError(oException, Me)
		Finally
		End Try

	End Sub
	' -----------------------------------------------------------------------------------------------------------------


	Private Sub ctlOk_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlOK.Click
		Try

			' Values are captured before the OK result is set. If parsing throws, the dialog keeps
			' its previous result and the error goes to HandleError. For example, 1E40 passes
			' IsNumeric but overflows CSng.
			Call InfoUpdateSearchValues()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()

		Catch oException As Exception
			Call mobjApp.HandleError(oException, Me)
		Finally
		End Try

    End Sub
    ' -----------------------------------------------------------------------------------------------------------------


    Private Sub dlgInfoBookScrapSearch_Load(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
        ' Update_Control runs on every load, so the antler score boxes and the sex list always
        ' start empty. Estimated age is not cleared here.
        Call InfoRefresh(Me)
        Call Update_Control()
    End Sub
    ' -----------------------------------------------------------------------------------------------------------------

#End Region

#Region "Public Methods"
    ' -----------------------------------------------------------------------------------------------------------------
    '
    ' Updates all of the class public variables holing information about the search values entered.
    ' -----------------------------------------------------------------------------------------------------------------
    '
    Public Sub InfoUpdateSearchValues()

		' Results are built in locals first, so an exception during parsing leaves the public
		' fields holding their previous values.
		Dim vobjValue_AGE As Object = Nothing
		Dim vobjValue_ANTLERSCORE_MAX As Object = Nothing
		Dim vobjValue_ANTLERSCORE_MIN As Object = Nothing
		Dim vobjValue_DateStart, vobjValue_DateEnd As Object
		Dim vobjValue_TypeEntry As Object = Nothing
		Dim vobjValue_SEX As Object = Nothing
		Dim vobjValue_TRACKINGNO_ID As Object = Nothing
        Dim vobjValue_TRACKINGNO_JOURNAL_ID As Object = Nothing
        Dim vobjValue_WILDLIFETYPE_ID As Object = Nothing
        Dim vobjValue_WILDLIFETYPE_JOURNAL_ID As Object = Nothing


		' Blank or non-numeric text leaves the local as Nothing, which means no age criterion. For
		' example, " 4.5 " trims to "4.5" and is stored as the Single 4.5.
		If IsNumeric(ctlWLS_EstimatedAge.Text.Trim()) Then
			vobjValue_AGE = CSng(ctlWLS_EstimatedAge.Text.Trim())
		End If

		' The maximum and minimum are parsed independently, and nothing here checks that the
		' minimum is no greater than the maximum.
		If IsNumeric(ctlWLS_AntlerScore_Max.Text.Trim()) Then
			vobjValue_ANTLERSCORE_MAX = CSng(ctlWLS_AntlerScore_Max.Text.Trim())
		End If

		If IsNumeric(ctlWLS_AntlerScore_Min.Text.Trim()) Then
			vobjValue_ANTLERSCORE_MIN = CSng(ctlWLS_AntlerScore_Min.Text.Trim())
		End If


        ' Only the first letter is kept, uppercased: Buck becomes B, Doe becomes D and Unknown
        ' becomes U. The blank list entry has length 0, so sex stays Nothing.
        If ctlWLS_Sex.Text.Length >= 1 Then vobjValue_SEX = ctlWLS_Sex.Text.Substring(0, 1).ToUpper
		

        ' Every field is overwritten on each OK, so criteria from an earlier search never carry
        ' over.
        mobjValue_AGE = vobjValue_AGE
        mobjValue_ANTLERSCORE_MAX = vobjValue_ANTLERSCORE_MAX
        mobjValue_ANTLERSCORE_MIN = vobjValue_ANTLERSCORE_MIN
        mobjValue_DateStart = vobjValue_DateStart
        mobjValue_DateEnd = vobjValue_DateEnd
		' These fields have no control on this form and are always cleared, so a search from here
		' never filters on them.
		mobjValue_LOCATION_ID = Nothing
		mobjValue_PERSON_ID = Nothing
		mobjValue_PERSON_JOURNAL_ID = Nothing
		mobjValue_PROPERTY_ID = Nothing
		mobjValue_PROPERTY_JOURNAL_ID = Nothing
		mobjValue_SEX = vobjValue_SEX
        mobjValue_TRACKINGNO_ID = vobjValue_TRACKINGNO_ID
        mobjValue_TRACKINGNO_JOURNAL_ID = vobjValue_TRACKINGNO_JOURNAL_ID
        mobjValue_TypeEntry = vobjValue_TypeEntry
        mobjValue_WILDLIFETYPE_ID = vobjValue_WILDLIFETYPE_ID
        mobjValue_WILDLIFETYPE_JOURNAL_ID = vobjValue_WILDLIFETYPE_JOURNAL_ID

	End Sub
	' -----------------------------------------------------------------------------------------------------------------
#End Region

#Region "Private Functions and Subs"
    ''' <summary>
    ''' Resets the inputs to a blank state and re-enables them. The two optional flags are not read
    ''' by this body.
    ''' </summary>
    Protected Sub Update_Control(Optional ByVal ovbolResetTrackingNo As Boolean = True, Optional ByVal ovbolResetWLS_Type As Boolean = True)

        Dim vbolComboGroup As Boolean = False

        ctlWLS_AntlerScore_Max.Text = ""
        ctlWLS_AntlerScore_Min.Text = ""
        ctlWLS_Sex.SelectedValue = -1
        ctlWLS_Sex.Text = ""
        ctlWLS_Sex.Items.Clear()
        ' The blank first entry lets the user choose no sex. Its empty text leaves sex as Nothing
        ' when OK is pressed.
        ctlWLS_Sex.Items.Add("")
        ctlWLS_Sex.Items.Add("Buck")
        ctlWLS_Sex.Items.Add("Doe")
        ctlWLS_Sex.Items.Add("Unknown")
        ctlWLS_EstimatedAge.Enabled = True
        ctlWLS_AntlerScore_Max.Enabled = True
        ctlWLS_AntlerScore_Min.Enabled = True
        ctlWLS_Sex.Enabled = True

    End Sub
    ' -----------------------------------------------------------------------------------------------------------------------------------
#End Region
End Class
