''' <summary>Loads the property maps of a zip file.</summary>
Public Class Map
    Public Sub ProcessCompressedMapFile(ByVal vstrFileName As String)
        Throw New NotImplementedException("Program > Admin: Backup, Export, Load Maps, Load Weather, Backup Offsite, Clean System")
    End Sub
End Class
