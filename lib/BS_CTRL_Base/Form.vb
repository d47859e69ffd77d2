''' <summary>
''' The base of the program's windows. Values carries what a window is given and what it hands
''' back, and the Info methods are the steps every window may take: refresh, validate, save,
''' clear, delete and tell whether anything changed.
''' </summary>
Public Class Form
    Inherits System.Windows.Forms.Form

    Public Values As New ArrayList

    Public Overridable Sub InfoRefresh(ByVal vobjSender As Object)
    End Sub

    Public Overridable Sub InfoSave(ByVal vobjSender As Object)
    End Sub

    ''' <summary>Throws an "[INPUTERROR]" exception when what is entered cannot be saved.</summary>
    Public Overridable Sub InfoValid(ByVal vobjSender As Object)
    End Sub

    Public Overridable Sub InfoClear(ByVal vobjSender As Object)
    End Sub

    Public Overridable Sub InfoDelete(ByVal vobjSender As Object)
    End Sub

    ''' <summary>True when an entry control of the window holds another value than it was given.</summary>
    Public Overridable Function InfoChanged(ByVal vobjSender As Object) As Boolean
        Return HasChanged(Me)
    End Function

    ''' <summary>
    ''' Mono scales a window to its font (AutoScaleBaseSize) before its controls, so that its Resize
    ''' handlers placed the controls by their unscaled bounds: they run again with all scaled.
    ''' </summary>
    Protected Overrides Sub ScaleCore(ByVal dx As Single, ByVal dy As Single)
        MyBase.ScaleCore(dx, dy)
        OnResize(EventArgs.Empty)
    End Sub

    Private Function HasChanged(ByVal vobjParent As Control) As Boolean
        For Each lobjControl As Control In vobjParent.Controls
            If TypeOf lobjControl Is TextBox AndAlso CType(lobjControl, TextBox).HasValueChanged() Then Return True
            If TypeOf lobjControl Is ComboBox AndAlso CType(lobjControl, ComboBox).HasValueChanged() Then Return True
            If HasChanged(lobjControl) Then Return True
        Next
        Return False
    End Function
End Class

''' <summary>A window shown as a dialog.</summary>
Public Class FormDialog
    Inherits Form
End Class

''' <summary>A window shown inside the main window.</summary>
Public Class FormMDIChild
    Inherits Form
End Class
