' One test a job, through the program's own Form1 as My.MyApplication creates it.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartupTests

    <Fact>
    Public Sub Form1IsCreatedAsTheProgramCreatesIt()
        Using frm As New Form1
            Assert.Equal(12, CountImages(frm))
        End Using
    End Sub

    Private Function CountImages(ByVal parent As Control) As Integer
        Dim n As Integer = 0
        For Each c As Control In parent.Controls
            If TypeOf c Is PictureBox AndAlso CType(c, PictureBox).Image IsNot Nothing Then n += 1
            n += CountImages(c)
        Next
        Return n
    End Function

End Class
