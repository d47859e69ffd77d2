''' <summary>
''' Answers the modal windows (message boxes included) that open while it lives: each is handed to
''' the answer given, or closed, and what it showed is kept in Shown as "type: text".
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly mobjAnswer As Func(Of Form, Boolean)
    Private ReadOnly mobjSeen As New HashSet(Of Form)
    Private WithEvents mobjTimer As New Timer

    ''' <summary>vobjAnswer acts on a window and returns True when it has answered it.</summary>
    Public Sub New(Optional ByVal vobjAnswer As Func(Of Form, Boolean) = Nothing)
        mobjAnswer = vobjAnswer
        mobjTimer.Interval = 50
        mobjTimer.Start()
    End Sub

    Private Sub mobjTimer_Tick(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mobjTimer.Tick
        For Each lobjForm As Form In Application.OpenForms.Cast(Of Form).ToArray
            If lobjForm.Modal AndAlso lobjForm.Visible AndAlso mobjSeen.Add(lobjForm) Then
                Dim lobjText As Reflection.FieldInfo = lobjForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Shown.Add(lobjForm.GetType.Name & ": " & If(lobjText Is Nothing, lobjForm.Text, CStr(lobjText.GetValue(lobjForm))))
                If mobjAnswer Is Nothing OrElse Not mobjAnswer(lobjForm) Then lobjForm.Close()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mobjTimer.Dispose()
    End Sub
End Class
