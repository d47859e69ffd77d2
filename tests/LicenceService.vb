''' <summary>
''' The licence service stand-in (stubs/licence_service.py) on a free port of 127.0.0.1, for the
''' tests of one class; Use points the settings of the fresh install at it.
''' </summary>
Public Class LicenceService
    Implements IDisposable

    Public ReadOnly URL As String
    Private ReadOnly mobjProcess As Process

    Public Sub New()
        Dim lobjStart As New ProcessStartInfo("python3", """" & IO.Path.Combine(Install.DirLocal, "..", "..", "stubs", "licence_service.py") & """ 0")
        lobjStart.UseShellExecute = False
        lobjStart.RedirectStandardOutput = True
        mobjProcess = Process.Start(lobjStart)
        URL = mobjProcess.StandardOutput.ReadLine()
    End Sub

    Public Sub Use()
        Install.Settings().Write("appsettings", "LICENCE_SERVICE_URL", URL)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mobjProcess.Kill()
        mobjProcess.Dispose()
    End Sub
End Class
