''' <summary>
''' The user32 calls that bring the window of a copy of the program that is already running to
''' the front.
''' </summary>
Public Module Win32API
    <Runtime.InteropServices.DllImport("user32")>
    Public Function FindWindow(ByVal vstrClassName As String, ByVal vstrWindowName As String) As Integer
    End Function

    <Runtime.InteropServices.DllImport("user32")>
    Public Function ShowWindow(ByVal vintWindow As Integer, ByVal vintCommand As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("user32")>
    Public Function SetForegroundWindow(ByVal vintWindow As Integer) As Integer
    End Function
End Module
