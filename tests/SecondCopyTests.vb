''' <summary>A second copy of the journal program brings the first forward and opens no window.</summary>
Public Class SecondCopyTests
    <Fact>
    Public Sub SecondCopyOpensNoWindowWhileTheFirstRuns()
        Install.Updated()
        Install.Register(2000, Date.Now)
        ' Closes the test process's own database connection before any copy of the program is
        ' started.
        [Global].mobjConnection.Database.ConnectionClose()
        Dim lobjFirst As Process = StartCopy()
        Try
            Dim ldatUntil As Date = Date.Now.AddSeconds(60)
            ' Polls every 500 ms for at most 60 seconds; FindWindow returns 0 while no top-level
            ' window has this title, so the loop ends when the first copy's main window appears or
            ' time runs out.
            While Win32API.FindWindow(Nothing, "RenroVex Technologies - Journal") = 0 AndAlso Date.Now < ldatUntil
                Threading.Thread.Sleep(500)
            End While
            Assert.NotEqual(0, Win32API.FindWindow(Nothing, "RenroVex Technologies - Journal"))
            Dim lobjSecond As Process = StartCopy()
            ' WaitForExit returns False if the second copy is still running after 30 seconds.
            Assert.True(lobjSecond.WaitForExit(30000), "the second copy stayed open")
            Assert.Equal(0, lobjSecond.ExitCode)
            ' The first copy must still be running, so the second copy exited without closing it.
            Assert.False(lobjFirst.HasExited)
        Finally
            ' Runs even when an assertion fails, so the first copy is not left running after the
            ' test.
            lobjFirst.Kill()
        End Try
    End Sub

    ''' <summary>Starts App_Main.exe from the tests' folder as the start script does.</summary>
    Private Function StartCopy() As Process
        ' The file started is "App_Main" in the tests' folder, and "App_Main.exe" is passed to it
        ' as the argument; UseShellExecute False starts that file directly.
        Dim lobjStart As New ProcessStartInfo(IO.Path.Combine(Application.StartupPath, "App_Main"), "App_Main.exe")
        lobjStart.WorkingDirectory = Application.StartupPath
        lobjStart.UseShellExecute = False
        Return Process.Start(lobjStart)
    End Function
End Class
