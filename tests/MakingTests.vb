''' <summary>
''' Jobs 2 to 8 and 18: making problems.
''' </summary>
Public Class MakingTests

    ''' <summary>
    ''' Job 2: a game record stepped forward and back from a fresh start.
    ''' </summary>
    <Fact>
    Public Sub StepsThroughAGameRecord()
        Run(Sub()
                Dim f = Open()
                f.txt_kifu2.Text = "f5d6c3d3c4f4f6"
                f.file_exe3.PerformClick()
                For i = 1 To 3
                    f.forward_exe.PerformClick()
                Next
                Assert.Equal(After("f5d6c3"), Board(f))
                Assert.Equal("3", f.lbl_nm.Text)
                Assert.Equal("f5d6c3", f.txt_kifu2.Text)
                Assert.True(f.rd_white.Checked)
                f.back_exe.PerformClick()
                Assert.Equal(After("f5d6"), Board(f))
                Assert.Equal("2", f.lbl_nm.Text)
                Assert.True(f.rd_black.Checked)
                Assert.Empty(Messages)
            End Sub)
    End Sub

End Class
