''' <summary>
''' A menu item that also keeps the index of its picture and whether a separator is shaded; the
''' system draws the menus.
''' </summary>
Public Class MenuItem
    Inherits System.Windows.Forms.MenuItem

    Public ImageIndex As Integer = -1
    Public ShowShadowUnderMenuBar As Boolean
End Class
