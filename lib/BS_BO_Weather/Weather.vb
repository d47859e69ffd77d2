''' <summary>Loads the property weather of a zip file.</summary>
Public Class Weather
    Public Sub ProcessCompressedWeatherFile(ByVal vstrFileName As String)
        Throw New NotImplementedException("Program > Admin: Backup, Export, Load Maps, Load Weather, Backup Offsite, Clean System")
    End Sub
End Class
