''' <summary>Reads rows of the CODE_WILDLIFE_TYPEREPORT table.</summary>
Public Class TBL_CODE_WILDLIFE_TYPEREPORT
    Inherits TBL_Base(Of DS_CODE_WILDLIFE_TYPEREPORT)

    Public Sub New()
        MyBase.New("CODE_WILDLIFE_TYPEREPORT")
    End Sub

    ''' <summary>
    ''' Passing Nothing reads the whole table sorted by CODE_ID; passing a code reads only the rows
    ''' with that code.
    ''' </summary>
    Public Sub Populate(ByVal vobjCODE_ID As Object)
        Fill(New String() {"CODE_ID"}, New Object() {vobjCODE_ID}, "CODE_ID")
    End Sub
End Class
