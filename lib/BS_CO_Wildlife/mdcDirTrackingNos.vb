''' <summary>
''' The tracking numbers of a journal (DIR_TRACKING_NOS). Their type can be chosen only when
''' mbolTypeSelect is set.
''' </summary>
Public Class mdcDirTrackingNos
    Inherits mdcDirectory

    ''' <summary>
    ''' This is read once, when the window loads, so it must be set before the window is shown.
    ''' </summary>
    Public mbolTypeSelect As Boolean
    Private mobjTable As New TBL_DIR_TRACKING_NOS
    Private mctlType As BS_CTRL_Base.ComboBox

    Public Sub New()
        MyBase.New("Tracking Numbers", "TRACKINGNO_ID")
        Dim lobjTypes As New TBL_CODE_TYPETRACKINGNO
        lobjTypes.Populate(Nothing)
        AddColumn("Tracking Number", "TRACKING_NO", 30)
        AddColumn("Type", "TYPETRACKINGNO_ID_TEXT", 25)
        AddColumn("Description", "DESCRIPTION", 45)
        AddField("Tracking number", "TRACKING_NO", True)
        ' The box is kept so that OnLoad can enable or disable it. The type is not a required
        ' field.
        mctlType = AddList("Type", "TYPETRACKINGNO_ID", lobjTypes.DataSet.CODE_TYPETRACKINGNO, 0, 1)
        AddField("Description", "DESCRIPTION")
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' This is set before MyBase.OnLoad, which raises Load and so runs the base's refresh and
        ' clear. When the box is disabled, a new tracking number gets the first type in the list,
        ' and a changed one keeps the type InfoEdit shows for it.
        mctlType.Enabled = mbolTypeSelect
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        mobjTable.Populate(vintJournal_ID, Nothing)
        Return mobjTable.DataSet.DIR_TRACKING_NOS
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' TYPETRACKINGNO_ID is read from the box even while the box is disabled.
        mobjTable.InsertUpdate(Value("DESCRIPTION"), vobjJournal_ID, vobjID, Value("TRACKING_NO"), Value("TYPETRACKINGNO_ID"), vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
