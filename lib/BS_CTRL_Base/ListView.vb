''' <summary>
''' A list view filled from a DataView (or a DataTable) given as DataSource: one item per row, one
''' cell per column header, from the row's column that the header's Field names. With AutoDiscover
''' and no headers, a header is made for every column of the data.
''' </summary>
Public Class ListView
    Inherits System.Windows.Forms.ListView

    Public AutoDiscover As Boolean
    Public DataMember As String
    Private mobjDataSource As Object
    Private mbolSizing As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub

    Public Property DataSource() As Object
        Get
            Return mobjDataSource
        End Get
        Set(ByVal vobjValue As Object)
            mobjDataSource = vobjValue
            FillItems()
        End Set
    End Property

    Private Sub FillItems()
        BeginUpdate()
        Items.Clear()
        Dim lobjView As DataView
        If TypeOf mobjDataSource Is DataTable Then
            lobjView = CType(mobjDataSource, DataTable).DefaultView
        Else
            lobjView = TryCast(mobjDataSource, DataView)
        End If
        If lobjView IsNot Nothing Then
            If AutoDiscover AndAlso Columns.Count = 0 Then
                For Each lobjColumn As DataColumn In lobjView.Table.Columns
                    Dim lobjHeader As New ListView_ColumnHeader
                    lobjHeader.Text = lobjColumn.ColumnName
                    lobjHeader.Field = lobjColumn.ColumnName
                    Columns.Add(lobjHeader)
                Next
            End If
            For Each lobjRow As DataRowView In lobjView
                Dim lobjItem As New System.Windows.Forms.ListViewItem
                For lintColumn As Integer = 0 To Columns.Count - 1
                    Dim lstrText As String = CellText(lobjRow, TryCast(Columns(lintColumn), ListView_ColumnHeader))
                    If lintColumn = 0 Then lobjItem.Text = lstrText Else lobjItem.SubItems.Add(lstrText)
                Next
                Items.Add(lobjItem)
            Next
        End If
        EndUpdate()
    End Sub

    Private Function CellText(ByVal vobjRow As DataRowView, ByVal vobjHeader As ListView_ColumnHeader) As String
        If vobjHeader Is Nothing OrElse Not vobjRow.DataView.Table.Columns.Contains(vobjHeader.Field) Then Return ""
        Dim lobjValue As Object = vobjRow(vobjHeader.Field)
        If IsDBNull(lobjValue) Then Return ""
        If vobjHeader.DataType = "DATETIME" AndAlso IsDate(lobjValue) Then Return CDate(lobjValue).ToString("g")
        Return lobjValue.ToString.Trim
    End Function

    ''' <summary>
    ''' Gives each header with a PctWidth above 0 that share of the width the other headers leave.
    ''' </summary>
    Public Sub UpdateColumnWidths()
        Dim lintFixed As Integer = 0
        For Each lobjHeader As System.Windows.Forms.ColumnHeader In Columns
            If Not TypeOf lobjHeader Is ListView_ColumnHeader OrElse CType(lobjHeader, ListView_ColumnHeader).PctWidth <= 0 Then lintFixed += lobjHeader.Width
        Next
        mbolSizing = True
        Dim lintFree As Integer = Math.Max(ClientSize.Width - lintFixed - System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
        For Each lobjHeader As System.Windows.Forms.ColumnHeader In Columns
            If TypeOf lobjHeader Is ListView_ColumnHeader AndAlso CType(lobjHeader, ListView_ColumnHeader).PctWidth > 0 Then
                lobjHeader.Width = lintFree * CType(lobjHeader, ListView_ColumnHeader).PctWidth \ 100
            End If
        Next
        mbolSizing = False
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        UpdateColumnWidths()
    End Sub

    Protected Overrides Sub OnColumnWidthChanging(ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs)
        Dim lobjHeader As ListView_ColumnHeader = TryCast(Columns(e.ColumnIndex), ListView_ColumnHeader)
        If lobjHeader IsNot Nothing AndAlso Not lobjHeader.AllowResize AndAlso Not mbolSizing Then e.Cancel = True
        MyBase.OnColumnWidthChanging(e)
    End Sub

    Protected Overrides Sub OnColumnReordered(ByVal e As System.Windows.Forms.ColumnReorderedEventArgs)
        Dim lobjHeader As ListView_ColumnHeader = TryCast(e.Header, ListView_ColumnHeader)
        If lobjHeader IsNot Nothing AndAlso Not lobjHeader.AllowMove Then e.Cancel = True
        MyBase.OnColumnReordered(e)
    End Sub

    ''' <summary>Sorts the rows by a header's cells when that header allows sorting.</summary>
    Protected Overrides Sub OnColumnClick(ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        Dim lobjHeader As ListView_ColumnHeader = TryCast(Columns(e.Column), ListView_ColumnHeader)
        If lobjHeader IsNot Nothing AndAlso lobjHeader.Sort Then ListViewItemSorter = New ItemComparer(e.Column)
        MyBase.OnColumnClick(e)
    End Sub

    Private Class ItemComparer
        Implements IComparer
        Private mintColumn As Integer

        Public Sub New(ByVal vintColumn As Integer)
            mintColumn = vintColumn
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return String.Compare(CType(x, System.Windows.Forms.ListViewItem).SubItems(mintColumn).Text, CType(y, System.Windows.Forms.ListViewItem).SubItems(mintColumn).Text)
        End Function
    End Class
End Class

''' <summary>
''' A column of the list view: the data column it shows (Field) and how (DataType), its share of
''' the width (PctWidth), and whether the user may sort by it, move it or resize it.
''' </summary>
Public Class ListView_ColumnHeader
    Inherits System.Windows.Forms.ColumnHeader

    Public Field As String = ""
    Public DataType As String = "STRING"
    Public PctWidth As Integer
    Public Sort As Boolean
    Public AllowMove As Boolean = True
    Public AllowResize As Boolean = True
End Class
