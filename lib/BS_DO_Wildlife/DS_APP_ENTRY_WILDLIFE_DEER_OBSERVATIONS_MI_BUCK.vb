''' <summary>The typed data set of the APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK table.</summary>
Public Class DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK
    Inherits DataSet
    ''' <summary>
    ''' The table is added in New, so the set holds it from construction on.
    ''' </summary>
    Public ReadOnly APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK As New BS_DO_App_Main.DS_Table(Of APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCKRow)("APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK")

    Public Sub New()
        Tables.Add(APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK)
    End Sub

    Public Class APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCKRow
        Inherits DataRow

        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Kept as text, and a blank score is stored as ''. DO_Wildlife's search turns '' into NULL
        ''' before casting the rest to REAL.
        ''' </summary>
        Public ReadOnly Property ANTLER_BC_UNOFFICIAL() As Object
            Get
                Return Me("ANTLER_BC_UNOFFICIAL")
            End Get
        End Property

        ''' <summary>
        ''' True only for NULL. A blank score of '' is not NULL, so also check for an empty string.
        ''' </summary>
        Public Function IsANTLER_BC_UNOFFICIALNull() As Boolean
            Return IsNull("ANTLER_BC_UNOFFICIAL")
        End Function
    End Class
End Class
