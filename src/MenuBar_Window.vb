Option Explicit On
Option Strict On

Imports BS_BO_App_Main

''' <summary>
''' Builds the Window menu for an MDI parent. mobjParentForm must be set before any item is clicked,
''' because both handlers read its MdiChildren.
''' </summary>
Public Class MenuBar_Window
    '---------------------------------------------------------------------------
    ' Controls
    '---------------------------------------------------------------------------
    Protected WithEvents mctlMenuBarItem_Window As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Window_AutoArrange As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Window_CloseAll As BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Program_CloseAll_Bar As BS_CTRL_Base.MenuItem

    '-----------------------------------------------------
    ' Collect working objects.
    '-----------------------------------------------------
    ' Required property for the parent form which provides
    ' context for this menu and allows access to the parents
    ' sub routines and functions.
    Public mobjParentForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Items appear in AddRange order: Auto Arrange, then the separator, then Close All.
    ''' </summary>
    Public Sub New()

        ' Create each menu item.
        '-------------------------------------------------------------------------
        Me.mctlMenuBarItem_Window = New BS_CTRL_Base.MenuItem()
        Me.mctlMenuBarItem_Window_AutoArrange = New BS_CTRL_Base.MenuItem()
        Me.mctlMenuBarItem_Window_CloseAll = New BS_CTRL_Base.MenuItem()
        Me.mctlMenuBarItem_Program_CloseAll_Bar = New BS_CTRL_Base.MenuItem()

        ' Build the menu structure for the main application menu.
        '-------------------------------------------------------------------------
        Me.mctlMenuBarItem_Window.MenuItems.AddRange(New System.Windows.Forms.MenuItem() _
                                                  {Me.mctlMenuBarItem_Window_AutoArrange, _
                                                    Me.mctlMenuBarItem_Program_CloseAll_Bar, _
                                                    Me.mctlMenuBarItem_Window_CloseAll})

        ' Set each menu properties.
        '-------------------------------------------------------------------------
        Me.mctlMenuBarItem_Window.Text = "&Window"
        Me.mctlMenuBarItem_Window_AutoArrange.Text = "&Auto Arrange Windows"
        Me.mctlMenuBarItem_Window_CloseAll.Text = "&Close All Windows"
        ' In Windows Forms a MenuItem whose text is "-" is drawn as a separator line.
        Me.mctlMenuBarItem_Program_CloseAll_Bar.ShowShadowUnderMenuBar = True
        Me.mctlMenuBarItem_Program_CloseAll_Bar.Text = "-"

    End Sub

    ''' <summary>
    ''' Inserts the Window menu at vintIndex in the given main menu. The index must lie between 0
    ''' and the current item count.
    ''' </summary>
    Public Sub AddMenuItem(ByVal vobjMenu As System.Windows.Forms.MainMenu, ByVal vintIndex As Integer)
        ' Add to the user interface.
        '-------------------------------------------------------------------------
        vobjMenu.MenuItems.Add(vintIndex, Me.mctlMenuBarItem_Window)

    End Sub

    ''' <summary>
    ''' Cascades all MDI children in 12-pixel steps, leaving the active child for last so it ends up
    ''' on top.
    ''' </summary>
    Private Sub mctlMenuBarItem_Window_AutoArrange_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) _
    Handles mctlMenuBarItem_Window_AutoArrange.Click
        '-------------------------------------------------------------------------
        ' Auto Arrange when this option is selected from the MENU.
        '-------------------------------------------------------------------------
        Try
            Dim mintIntegerCount As Integer
            Dim mintIntegerPosition As Integer
            Dim mintArrangePosition As Integer
            Dim mctlForm As System.Windows.Forms.Form

            ' After the active child is passed, positions shift back by one so the others leave no
            ' gap. With four children and the active one at index 1, the others land at 0, 12 and
            ' 24.
            mintArrangePosition = 0
            ' With no children the loop does not run, ActiveMdiChild is Nothing, and nothing
            ' moves.
            mintIntegerCount = mobjParentForm.MdiChildren.Length - 1

            For mintIntegerPosition = 0 To mintIntegerCount
                mctlForm = mobjParentForm.MdiChildren(mintIntegerPosition)

                'Search for the Active Window so it is arranged last, on top of the others.
                If mctlForm.Handle.ToInt32 <> mobjParentForm.ActiveMdiChild.Handle.ToInt32 Then
                    'Cascade all windows except the active window from the top left corner.
                    mctlForm.WindowState = FormWindowState.Normal
                    ' Set all the other windows.
                    mctlForm.Left = (mintIntegerPosition - mintArrangePosition) * 12
                    mctlForm.Top = (mintIntegerPosition - mintArrangePosition) * 12
                    ' Each cascaded child goes in just behind the active child, which stays on top,
                    ' so it lies over the ones cascaded before it and hides none of their title bars.
                    mctlForm.Parent.Controls.SetChildIndex(mctlForm, 1)
                Else
                    ' I did find an active window so I will move my arrange position by 1.
                    mintArrangePosition = 1
                End If
                mctlForm = Nothing
            Next

            ' Set the active window to the last cascade position.
            mctlForm = mobjParentForm.ActiveMdiChild
            ' After the For loop the counter is one past the last index, equal to the child count.
            ' With four children the active window goes to 48, 48.
            If mctlForm IsNot Nothing Then
                ' Reset the forms window state to be movable.
                mctlForm.WindowState = FormWindowState.Normal
                ' Set its position inside the Windows Form frame.
                mctlForm.Left = (mintIntegerPosition * 12)
                mctlForm.Top = (mintIntegerPosition * 12)
                ' Make sure to bring it to Front of all other Windows.
                mctlForm.BringToFront()
            End If
            mctlForm = Nothing

            ' Force the garbage collection so unused memory is recycled.
            ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
            GC.Collect()

        Catch mobjException As Exception
            ' Handle any errors that occur while arranging the windows.
            mobjApp.HandleError(mobjException, mobjParentForm)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Closes every MDI child of the parent form. Errors are passed to HandleError with the parent
    ''' form.
    ''' </summary>
    Private Sub mctlMenuBarItem_Window_CloseAll_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) _
         Handles mctlMenuBarItem_Window_CloseAll.Click
        '-------------------------------------------------------------------------
        ' Close all open windows.
        '-------------------------------------------------------------------------
        Try
            Dim mintIntegerCount As Integer
            Dim mintIntegerPosition As Integer
            Dim mctlForm As System.Windows.Forms.Form

            ' The count is taken once. A closed child leaves MdiChildren, so walking from the
            ' highest index down keeps each lower index valid on the next read. With three
            ' children, index 2 closes first, then 1, then 0.
            mintIntegerCount = mobjParentForm.MdiChildren.Length - 1
            'NOTE: using a FOR...NEXT loop to close the windows in reverse order so that the code can properly process each ChildForm.
            For mintIntegerPosition = mintIntegerCount To 0 Step -1
                ' MdiChildren is read again on each pass, so the lookup reflects the children
                ' still open.
                mctlForm = mobjParentForm.MdiChildren(mintIntegerPosition)
                mctlForm.Close()
                mctlForm = Nothing
            Next

            ' Force the garbage collection so unused memory is recycled.
            ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
            GC.Collect()

        Catch ex As Exception
            mobjApp.HandleError(ex, mobjParentForm)
        Finally
        End Try

    End Sub


End Class
