' Builds an Edit menu whose items and shortcut keys are set up in the constructor, then forwards
' clicks on Undo, Cut, Copy, Paste, Delete and Select All to the active MDI child of
' mobjParentForm. Each handler takes only the first control of that child and acts only when it is
' a TextBoxBase; any other control type is left alone. mobjParentForm must be assigned before any
' click arrives, and AddMenuItem must be called to place the Edit item into a form's MainMenu.
' Exceptions in the handlers are passed to mobjApp.HandleError together with the parent form.
Option Explicit On 

Imports BS_BO_App_Main.Global
Imports BS_CTRL_Base
Imports System.Windows.Forms

Public Class MenuBar_Edit
#Region "Member Variable Declarations"
    ''' <summary>
    ''' The MDI parent whose ActiveMdiChild every click handler inspects; if it is still Nothing,
    ''' reading ActiveMdiChild throws and the error goes to HandleError with a Nothing form.
    ''' </summary>
    Public mobjParentForm As System.Windows.Forms.Form
    ''' <summary>
    ''' The fields are declared WithEvents so the Handles clauses below attach to whatever item
    ''' objects the constructor assigns.
    ''' </summary>
    Protected WithEvents mctlMenuBarItem_Edit_FindReplace As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Goto As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_FindReplace_Replace As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Cut As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Copy As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Undo As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Redo As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_FindReplace_Find As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Paste As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_Delete As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Edit_SelectAll As BS_CTRL_Base.MenuItem

#End Region
#Region "Control Constructors"
    ''' <summary>
    ''' Every item is created before any AddRange call, so each child exists when it is attached to
    ''' its parent.
    ''' </summary>
    Public Sub New()

        '==============================================
        'mctlMenuBarItem_Edit
        '==============================================

        'Menu Item Initialization 
        mctlMenuBarItem_Edit_FindReplace = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_FindReplace_Find = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_FindReplace_Replace = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Goto = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Undo = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Redo = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Cut = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Copy = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Paste = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_Delete = New BS_CTRL_Base.MenuItem()
        mctlMenuBarItem_Edit_SelectAll = New BS_CTRL_Base.MenuItem()

        'Add sub items to menu items and assign text to the menu items 
        mctlMenuBarItem_Edit_FindReplace.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Edit_FindReplace_Find, mctlMenuBarItem_Edit_FindReplace_Replace})
        mctlMenuBarItem_Edit_FindReplace.Text = "&Find and Replace"
        mctlMenuBarItem_Edit_FindReplace_Find.Shortcut = Shortcut.CtrlF
        mctlMenuBarItem_Edit_FindReplace_Find.Text = "&Find"
        mctlMenuBarItem_Edit_FindReplace_Replace.Shortcut = Shortcut.CtrlH
        mctlMenuBarItem_Edit_FindReplace_Replace.Text = "R&eplace"
        mctlMenuBarItem_Edit_Goto.Shortcut = Shortcut.CtrlG
        mctlMenuBarItem_Edit_Goto.Text = "&Go To ..."
        ' The array order sets the display order: Undo, Redo, Cut, Copy, Paste, Delete, Select
        ' All, Find and Replace, Go To.
        mctlMenuBarItem_Edit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {mctlMenuBarItem_Edit_Undo, mctlMenuBarItem_Edit_Redo, mctlMenuBarItem_Edit_Cut, mctlMenuBarItem_Edit_Copy, mctlMenuBarItem_Edit_Paste, mctlMenuBarItem_Edit_Delete, mctlMenuBarItem_Edit_SelectAll, mctlMenuBarItem_Edit_FindReplace, mctlMenuBarItem_Edit_Goto})
        mctlMenuBarItem_Edit.Text = "&Edit"
        mctlMenuBarItem_Edit_Undo.ImageIndex = 7
        mctlMenuBarItem_Edit_Undo.Shortcut = Shortcut.CtrlZ
        mctlMenuBarItem_Edit_Undo.Text = "&Undo"
        mctlMenuBarItem_Edit_Redo.ImageIndex = 8
        mctlMenuBarItem_Edit_Redo.Shortcut = Shortcut.CtrlShiftZ
        mctlMenuBarItem_Edit_Redo.Text = "&Redo"
        mctlMenuBarItem_Edit_Cut.ImageIndex = 4
        mctlMenuBarItem_Edit_Cut.Shortcut = Shortcut.CtrlX
        mctlMenuBarItem_Edit_Cut.Text = "C&ut"
        mctlMenuBarItem_Edit_Copy.ImageIndex = 5
        mctlMenuBarItem_Edit_Copy.Shortcut = Shortcut.CtrlC
        mctlMenuBarItem_Edit_Copy.Text = "&Copy"
        mctlMenuBarItem_Edit_Paste.ImageIndex = 6
        mctlMenuBarItem_Edit_Paste.Shortcut = Shortcut.CtrlV
        mctlMenuBarItem_Edit_Paste.Text = "&Paste"
        mctlMenuBarItem_Edit_Delete.Shortcut = Shortcut.Del
        mctlMenuBarItem_Edit_Delete.Text = "&Delete"
        mctlMenuBarItem_Edit_SelectAll.Shortcut = Shortcut.CtrlA
        mctlMenuBarItem_Edit_SelectAll.Text = "Select &All"

    End Sub
#End Region
#Region "Control Event Handlers"
    ''' <summary>
    ''' Copies the selection of the active child's first control when that control is a text box;
    ''' with no active child it returns without doing anything.
    ''' </summary>
    Private Sub mctlMenuBarItem_Edit_Copy_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_Copy.Click
        Try
            If mobjParentForm.ActiveMdiChild Is Nothing Then Exit Sub
            Dim objControl As Control
            ' Only index 0 is examined, so a text box at any other position in the child's control
            ' list is ignored. If the child has no controls, the indexer throws
            ' ArgumentOutOfRangeException, and this reaches the Catch rather than the Nothing test
            ' below.
            objControl = mobjParentForm.ActiveMdiChild.Controls(0)
            If objControl Is Nothing Then Exit Sub
            ' Select Case True runs the first Case whose TypeOf test is true; a control that is
            ' not a TextBoxBase matches nothing and the click has no effect.
            Select Case (True)
                Case TypeOf objControl Is TextBoxBase
                    Dim objTextBox As TextBoxBase
                    objTextBox = CType(objControl, TextBoxBase)
                    objTextBox.Copy()
            End Select
        Catch ex As Exception
            ' Failures are not rethrown; HandleError receives the exception and the parent form so
            ' it can report against that window.
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same lookup as Copy, but calls Cut, which moves the selection to the clipboard and removes
    ''' it from the text.
    ''' </summary>
    Private Sub mctlMenuBarItem_Edit_Cut_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_Cut.Click
        Try
            If mobjParentForm.ActiveMdiChild Is Nothing Then Exit Sub
            Dim objControl As Control
            objControl = mobjParentForm.ActiveMdiChild.Controls(0)
            If objControl Is Nothing Then Exit Sub
            Select Case (True)
                Case TypeOf objControl Is TextBoxBase
                    Dim objTextBox As TextBoxBase
                    objTextBox = CType(objControl, TextBoxBase)
                    objTextBox.Cut()
            End Select
        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Applies the Delete key's meaning to the menu item: it removes the selection, or the single
    ''' character after the caret when nothing is selected.
    ''' </summary>
    Private Sub mctlMenuBarItem_Edit_Delete_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_Delete.Click
        Try
            If mobjParentForm.ActiveMdiChild Is Nothing Then Exit Sub
            Dim objControl As Control
            objControl = mobjParentForm.ActiveMdiChild.Controls(0)
            If objControl Is Nothing Then Exit Sub
            Select Case (True)
                Case TypeOf objControl Is TextBoxBase
                    Dim objTextBox As TextBoxBase
                    objTextBox = CType(objControl, TextBoxBase)
                    ' With no selection, one character to the right of the caret is selected and
                    ' then replaced with an empty string. For example, with text "abc" and the
                    ' caret at 1, "b" is removed, leaving "ac"; with the caret at 3 (end of text)
                    ' the guard fails and nothing changes.
                    If objTextBox.SelectionLength = 0 Then
                        If objTextBox.SelectionStart < objTextBox.Text.Length Then
                            objTextBox.SelectionLength = 1
                            objTextBox.SelectedText = ""
                        End If
                    Else
                        ' A non-empty selection is replaced with an empty string, so all selected
                        ' characters are removed in one step.
                        objTextBox.SelectedText = ""
                    End If
            End Select
        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Inserts clipboard content at the caret of the child's first control, replacing any
    ''' selection, when that control is a text box.
    ''' </summary>
    Private Sub mctlMenuBarItem_Edit_Paste_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_Paste.Click
        Try
            If mobjParentForm.ActiveMdiChild Is Nothing Then Exit Sub
            Dim objControl As Control
            objControl = mobjParentForm.ActiveMdiChild.Controls(0)
            If objControl Is Nothing Then Exit Sub
            Select Case (True)
                Case TypeOf objControl Is TextBoxBase
                    Dim objTextBox As TextBoxBase
                    objTextBox = CType(objControl, TextBoxBase)
                    objTextBox.Paste()
            End Select
        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Selects the whole text of the child's first control when it is a text box.
    ''' </summary>
    Private Sub mctlMenuBarItem_Edit_SelectAll_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_SelectAll.Click
        Try
            If mobjParentForm.ActiveMdiChild Is Nothing Then Exit Sub
            Dim objControl As Control
            objControl = mobjParentForm.ActiveMdiChild.Controls(0)
            If objControl Is Nothing Then Exit Sub
            Select Case (True)
                Case TypeOf objControl Is TextBoxBase
                    Dim objTextBox As TextBoxBase
                    objTextBox = CType(objControl, TextBoxBase)
                    objTextBox.SelectAll()
            End Select
        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Calls the text box's own Undo, so the result depends on that control's undo buffer, not on
    ''' any history kept in this class.
    ''' </summary>
    Private Sub mctlMenuBarItem_Edit_Undo_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_Undo.Click
        Try
            If mobjParentForm.ActiveMdiChild Is Nothing Then Exit Sub
            Dim objControl As Control
            objControl = mobjParentForm.ActiveMdiChild.Controls(0)
            If objControl Is Nothing Then Exit Sub
            Select Case (True)
                Case TypeOf objControl Is TextBoxBase
                    Dim objTextBox As TextBoxBase
                    objTextBox = CType(objControl, TextBoxBase)
                    objTextBox.Undo()
            End Select
        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub

    Private Sub mctlMenuBarItem_Edit_Undo_Select(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles mctlMenuBarItem_Edit_Undo.Click
        Try
        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try
    End Sub

#End Region
#Region "Menu Bar Method(s)"
    ''' <summary>
    ''' Inserts the top-level Edit item into vobjMenu at position vintIndex, shifting the items
    ''' already at that position and after it one place to the right.
    ''' </summary>
    Public Sub AddMenuItem(ByVal vobjMenu As MainMenu, ByVal vintIndex As Integer)
        vobjMenu.MenuItems.Add(vintIndex, mctlMenuBarItem_Edit)
    End Sub

#End Region

End Class
