''' <summary>
''' The Help menu of a main window: About shows the program's title and version.
''' </summary>
Public Class MenuBar
    Public mobjParentForm As System.Windows.Forms.Form
    Protected WithEvents mctlMenuBarItem_Help As New BS_CTRL_Base.MenuItem
    Protected WithEvents mctlMenuBarItem_Help_About As New BS_CTRL_Base.MenuItem

    Public Sub New()
        mctlMenuBarItem_Help.Text = "&Help"
        mctlMenuBarItem_Help_About.Text = "&About ..."
        mctlMenuBarItem_Help.MenuItems.Add(mctlMenuBarItem_Help_About)
    End Sub

    ''' <summary>Adds the Help menu after the menus already there.</summary>
    Public Sub AddMenuItem(ByVal vobjMenu As System.Windows.Forms.MainMenu)
        vobjMenu.MenuItems.Add(mctlMenuBarItem_Help)
    End Sub

    Private Sub mctlMenuBarItem_Help_About_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mctlMenuBarItem_Help_About.Click
        Try
            Using lfrmAbout As New dlgAbout
                lfrmAbout.ShowDialog(mobjParentForm)
            End Using
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, mobjParentForm)
        End Try
    End Sub
End Class
