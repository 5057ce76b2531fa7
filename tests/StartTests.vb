''' <summary>
''' Checks the main window as it first opens from the shipped data file: five tabs of unplayed,
''' white, unmarked record buttons, the start position, zeroed counters, Till at 45 and Auto Reverse
''' on.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Job 1: the main window opens from the shipped data file.
    ''' </summary>
    <Fact>
    Public Sub OpensFromTheShippedDataFile()
        Run(Sub()
                Dim f = Open()
                Dim tabs = Find(Of TabControl)(f, "TabControl1")
                Assert.Equal({"Tab1", "Tab2", "Tab3", "Tab4", "Tab5"}, tabs.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
                For Each g In {"a", "h", "i", "an"}
                    For Each n In {1, 26}
                        Assert.Equal("(0)", Find(Of Button)(f, g & n).Text)
                        Assert.Equal(Color.White, Find(Of Button)(f, g & n).BackColor)
                        Assert.False(Find(Of CheckBox)(f, "ckb" & g & n).Checked)
                    Next
                    ' Only looks up the group's _sum button; nothing is asserted on the result.
                    Find(Of Button)(f, g & "_sum")
                Next
                ' Counts the buttons directly on each tab page, summed over the five pages; 27 per
                ' group fits 26 record buttons and a _sum.
                Assert.Equal(40 * 27, f.Controls.Find("TabControl1", False)(0).Controls.Cast(Of Control)().Sum(Function(p) p.Controls.OfType(Of Button)().Count()))
                ' White (O) on d4 and e5, Black (*) on e4 and d5, with 27 empty squares on either
                ' side.
                Assert.Equal(New String("-"c, 27) & "O*------*O" & New String("-"c, 27), Board(f))
                Assert.Equal("Black(0)", f.Black_exe.Text)
                Assert.Equal("White(0)", f.White_exe.Text)
                Assert.Equal("Abst(0)", f.Abst_exe.Text)
                Assert.Equal("45", f.Comb_till.Text)
                Assert.True(f.ck_auto_reverse.Checked)
            End Sub)
    End Sub

End Class
