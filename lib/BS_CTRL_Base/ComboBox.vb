''' <summary>
''' A combo box that takes only the kinds of characters its Allow flags name, completes typed text
''' from its items (AutoComplete), keeps only the items' texts (LimitToList), tells whether its
''' text differs from the value it was given (ValueOriginal), and raises InfoSave when the user
''' settles on a value.
''' </summary>
Public Class ComboBox
    Inherits System.Windows.Forms.ComboBox

    Public AllowAlpha As Boolean = True
    Public AllowNumeric As Boolean = True
    Public AllowDecimal As Boolean = True
    Public AllowSpace As Boolean = True
    Public AllowNegative As Boolean = True
    Public AutoComplete As Boolean
    Public LimitToList As Boolean
    Public ValueOriginal As Object

    Public Event InfoSave(ByVal vobjSender As Object)

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub

    ''' <summary>
    ''' A list for DataSource: the column ItemIndex holds the row's value of the column at
    ''' vintIndexColumn, and ItemData the values of the columns at vintDataColumn, vintDataColumn2
    ''' and vintDataColumn3 (-1 for none) joined by " - ". The list starts with a blank item.
    ''' </summary>
    Public Function ProcessDataView(ByVal vobjDataView As DataView, ByVal vintIndexColumn As Integer, ByVal vintDataColumn As Integer, ByVal vintDataColumn2 As Integer, ByVal vintDataColumn3 As Integer) As DataTable
        Dim lobjList As New DataTable("LIST")
        lobjList.Columns.Add("ItemIndex", GetType(Object))
        lobjList.Columns.Add("ItemData", GetType(String))
        lobjList.Rows.Add(DBNull.Value, "")
        For Each lobjRow As DataRowView In vobjDataView
            Dim lstrData As String = ""
            For Each lintColumn As Integer In New Integer() {vintDataColumn, vintDataColumn2, vintDataColumn3}
                If lintColumn >= 0 Then
                    If lstrData.Length > 0 Then lstrData &= " - "
                    lstrData &= lobjRow(lintColumn).ToString.Trim
                End If
            Next
            lobjList.Rows.Add(lobjRow(vintIndexColumn), lstrData)
        Next
        Return lobjList
    End Function

    ''' <summary>Selects the first item whose text starts with vstrText, ignoring case.</summary>
    Public Function FindFirstMatch(ByVal vstrText As String) As Integer
        Dim lintIndex As Integer = -1
        If vstrText.Length > 0 Then lintIndex = FindString(vstrText)
        If lintIndex >= 0 Then SelectedIndex = lintIndex
        Return lintIndex
    End Function

    Public Function HasValueChanged() As Boolean
        If ValueOriginal Is Nothing Then Return Text <> ""
        Return Text <> ValueOriginal.ToString
    End Function

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsAllowed(e.KeyChar, Text.Remove(SelectionStart, SelectionLength), AllowAlpha, AllowNumeric, AllowDecimal, AllowSpace, AllowNegative) Then e.Handled = True
        MyBase.OnKeyPress(e)
        If AutoComplete AndAlso Not e.Handled AndAlso Not Char.IsControl(e.KeyChar) Then
            Dim lstrTyped As String = Text.Substring(0, SelectionStart) & e.KeyChar
            Dim lintIndex As Integer = FindString(lstrTyped)
            If lintIndex >= 0 Then
                SelectedIndex = lintIndex
                SelectionStart = lstrTyped.Length
                SelectionLength = Text.Length - lstrTyped.Length
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>Draws an item of the list when the list is drawn by the control (DrawMode OwnerDraw*).</summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then System.Windows.Forms.TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, System.Windows.Forms.TextFormatFlags.VerticalCenter)
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As EventArgs)
        MyBase.OnSelectionChangeCommitted(e)
        RaiseEvent InfoSave(Me)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        If LimitToList AndAlso Text.Length > 0 AndAlso FindStringExact(Text) < 0 Then Text = ""
        MyBase.OnValidating(e)
    End Sub
End Class
