''' <summary>Reads and writes rows of the APP_DATA table.</summary>
Public Class TBL_APP_DATA
    Inherits TBL_Base(Of DS_APP_DATA)

    Public Sub New()
        MyBase.New("APP_DATA")
    End Sub

    Public Sub Populate(ByVal vobjAPP_KEY As Object)
        Fill(New String() {"APP_KEY"}, New Object() {vobjAPP_KEY})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjAPP_DESC As Object, ByVal vobjAPP_KEY As Object, ByVal vobjAPP_VALUE As Object, ByVal vbolInsert As Boolean)
        Save(New String() {"APP_DESC", "APP_KEY", "APP_VALUE"}, _
            New String() {"APP_KEY"}, _
            New Object() {vobjAPP_DESC, vobjAPP_KEY, vobjAPP_VALUE}, vbolInsert)
    End Sub
End Class
