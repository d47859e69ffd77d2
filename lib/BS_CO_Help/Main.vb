''' <summary>The help library's module, imported by the menus.</summary>
Public Module Main
End Module
