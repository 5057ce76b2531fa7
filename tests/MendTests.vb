''' <summary>
''' The parts of Form1 and Message_Form that did not meet.
''' </summary>
Public Class MendTests

    ''' <summary>
    ''' Stepping after "New" plays each move by the side whose turn it is.
    ''' </summary>
    <Fact>
    Public Sub StepsThroughARecordAfterNew()
        Run(Sub()
                Dim f = Open()
                f.SelectNew.PerformClick()
                f.txt_kifu2.Text = "f5d6c3d3c4f4f6"
                f.file_exe3.PerformClick()
                For i = 1 To 4
                    f.forward_exe.PerformClick()
                Next
                Assert.Equal(After("f5d6c3d3"), Board(f))
                f.back_exe.PerformClick()
                Assert.Equal(After("f5d6c3"), Board(f))
                Assert.Empty(Messages)
            End Sub)
    End Sub

    ''' <summary>
    ''' A group's button practises one of its records, leaving out those whose memo holds "!",
    ''' and counts the practice on that record.
    ''' </summary>
    <Fact>
    Public Sub GroupButtonPractisesARecordWithoutMark()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "c_sum")
                Assert.Equal("q4(0)", Find(Of Button)(f, "c_sum").Text)
                Assert.Equal(After("f5d6c3d3"), Board(f))
                ClickMove(f, "c3")
                Assert.Equal({"!", "終了です", "1回間違えました"}, Messages)
                Assert.Equal(After("f5d6c3d3c4f4"), Boards(1))
                Assert.Equal({"1", "1"}, Record("c2").Skip(2).Take(2))
                Assert.Equal({"0", "0"}, Record("c16").Skip(2).Take(2))
                Assert.Equal("q4(1)", Find(Of Button)(f, "c2").Text)
                Assert.Equal(Color.SkyBlue, Find(Of Button)(f, "c2").BackColor)
                ' A group with a two-letter name, on the fourth tab.
                Find(Of TabControl)(f, "TabControl1").SelectedIndex = 3
                Press(f, "ab_sum")
                Assert.Equal("q7(0)", Find(Of Button)(f, "ab_sum").Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Message_Form lists a text two characters an item, as a dialog over its owner.
    ''' </summary>
    <Fact>
    Public Sub MessageFormOpensOverItsOwner()
        Run(Sub()
                Dim f = Open()
                Dim m As New Message_Form
                m.ShowDialog(f, "f5d6c3d")
                Dim shown = Assert.IsType(Of Message_Form)(Assert.Single(Dialogs))
                Assert.Same(f, shown.Owner)
                Assert.Equal({"f5", "d6", "c3"}, shown.ListBox1.Items.Cast(Of String)())
            End Sub)
    End Sub

End Class
