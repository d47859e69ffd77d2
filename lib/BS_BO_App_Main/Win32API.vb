''' <summary>
''' The user32 calls that bring the window of a copy of the program that is already running to
''' the front.
''' </summary>
Public Module Win32API
    Public Declare Function FindWindow Lib "user32" (ByVal vstrClassName As String, ByVal vstrWindowName As String) As Integer
    Public Declare Function ShowWindow Lib "user32" (ByVal vintWindow As Integer, ByVal vintCommand As Integer) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal vintWindow As Integer) As Integer
End Module
