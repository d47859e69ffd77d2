''' <summary>
''' Answers the modal windows (message boxes included) that open while it lives: each is handed to
''' the answer given, or closed, and what it showed is kept in Shown as "type: text". A window
''' still open 20 seconds after its answer is closed and kept as "type: not answered", so that a
''' test whose answer did not take fails instead of waiting.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly mobjAnswer As Func(Of Form, Boolean)
    Private ReadOnly mobjSeen As New Dictionary(Of Form, Date)
    Private WithEvents mobjTimer As New Timer

    ''' <summary>vobjAnswer acts on a window and returns True when it has answered it.</summary>
    Public Sub New(Optional ByVal vobjAnswer As Func(Of Form, Boolean) = Nothing)
        mobjAnswer = vobjAnswer
        mobjTimer.Interval = 50
        mobjTimer.Start()
    End Sub

    Private Sub mobjTimer_Tick(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mobjTimer.Tick
        For Each lobjForm As Form In Application.OpenForms.Cast(Of Form).ToArray
            If lobjForm.Modal AndAlso lobjForm.Visible AndAlso mobjSeen.ContainsKey(lobjForm) AndAlso Date.Now > mobjSeen(lobjForm) Then
                Shown.Add(lobjForm.GetType.Name & ": not answered")
                mobjSeen(lobjForm) = Date.MaxValue
                lobjForm.Close()
            ElseIf lobjForm.Modal AndAlso lobjForm.Visible AndAlso Not mobjSeen.ContainsKey(lobjForm) Then
                mobjSeen(lobjForm) = Date.Now.AddSeconds(20)
                Dim lobjText As Reflection.FieldInfo = lobjForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Shown.Add(lobjForm.GetType.Name & ": " & If(lobjText Is Nothing, lobjForm.Text, CStr(lobjText.GetValue(lobjForm))))
                If mobjAnswer Is Nothing OrElse Not mobjAnswer(lobjForm) Then lobjForm.Close()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Types the file's name into Mono's file dialog and clicks Open from the dialog's own loop.</summary>
    Public Shared Sub ChooseFile(ByVal vfrmDialog As Form, ByVal vstrFile As String)
        vfrmDialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = vstrFile
        vfrmDialog.BeginInvoke(New MethodInvoker(AddressOf vfrmDialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mobjTimer.Dispose()
    End Sub
End Class
