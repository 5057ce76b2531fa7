Imports System.IO

''' <summary>
''' Jobs 2 to 8 and 18: making problems, and the rules they rest on.
''' </summary>
Public Class MakingTests

    ''' <summary>
    ''' The position of job 3: Black on d5, e4, f5 and e5, White on d4.
    ''' </summary>
    Private Const Position As String = "---------------------------O*------***--------------------------"

    ''' <summary>
    ''' "New", discs put with BlackDisc and White Disc, Play, Your Color and "Start".
    ''' </summary>
    Private Sub SetUp(ByVal f As Form1, ByVal black As String, ByVal white As String, ByVal play As RadioButton, ByVal colour As RadioButton)
        f.SelectNew.PerformClick()
        For i = 0 To black.Length - 2 Step 2
            ClickMove(f, black.Substring(i, 2))
        Next
        f.rd_w.Checked = True
        For i = 0 To white.Length - 2 Step 2
            ClickMove(f, white.Substring(i, 2))
        Next
        play.Checked = True
        colour.Checked = True
        f.start_exe.PerformClick()
    End Sub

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
                ' ">" after the last move does nothing.
                For i = 1 To 6
                    f.forward_exe.PerformClick()
                Next
                Assert.True(f.rd_white.Checked)
                f.back_exe.PerformClick()
                Assert.Equal(After("f5d6c3d3c4f4"), Board(f))
                Assert.Empty(Messages)
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 3: a position set up by hand, and the warnings without a side to move or a colour.
    ''' </summary>
    <Fact>
    Public Sub SetsUpAPosition()
        Run(Sub()
                Dim f = Open()
                SetUp(f, "d5e4f5e5", "d4", f.rd_white, f.rd_c_white)
                Assert.Equal(Position & "OO", f.txt_pic.Text)
                Assert.Empty(Messages)
                f.SelectNew.PerformClick()
                f.start_exe.PerformClick()
                f.SelectNew.PerformClick()
                f.rd_black.Checked = True
                f.start_exe.PerformClick()
                Assert.Equal({"初期設定局面の手番が設定されていません。", "自分の色が設定されていません。"}, Messages)
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 4: clicks after "Start" are moves by the rules, written to Initial Move; a side with
    ''' no move passes.
    ''' </summary>
    <Fact>
    Public Sub EntersAnswerMoves()
        Run(Sub()
                Dim f = Open()
                SetUp(f, "d5e4f5e5", "d4", f.rd_white, f.rd_c_white)
                ClickMove(f, "f6")
                Assert.Equal("---------------------------O*------*O*-------O------------------", Board(f))
                ClickMove(f, "a1")
                Assert.Equal("f6", f.txt_kifu.Text)
                Assert.Empty(Messages)
                ' A click that plays no move is not counted, so Till ends no earlier than the 45th
                ' move; "New" starts the count afresh.
                Prepare(f, Game.Substring(0, 86), f.rd_c_white, "a1h8")
                Assert.Equal("h8", f.txt_kifu.Text)
                Assert.Empty(Messages)
                ' After White's c1 Black has no move: White moves again.
                SetUp(f, "b1f8g8", "a1h8", f.rd_white, f.rd_c_white)
                ClickMove(f, "c1")
                Assert.Equal({"パスです"}, Messages)
                ClickMove(f, "e8")
                Assert.Equal("c1e8", f.txt_kifu.Text)
                Assert.Equal("OOO" & New String("-"c, 57) & "OOOO", Board(f))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 5: "Send data" stores the problem in the first free slot of a White player's group;
    ''' without moves it stores nothing.
    ''' </summary>
    <Fact>
    Public Sub SavesAProblem()
        Run(Sub()
                Dim f = Open()
                SetUp(f, "d5e4f5e5", "d4", f.rd_white, f.rd_c_white)
                ClickMove(f, "f6")
                f.txt_memo.Text = "first, problem"
                f.send_exe.PerformClick()
                Assert.Equal({"b1に送りました"}, Messages)
                Assert.Equal("first， problem(0)", Find(Of Button)(f, "b1").Text)
                Assert.Equal({"first， problem", Position & "OO", "f6", "*", "f6"}, Record("b1").Skip(4))
                SetUp(f, "d5e4f5e5", "d4", f.rd_white, f.rd_c_white)
                f.send_exe.PerformClick()
                Assert.Equal({"記録したい棋譜は、Initial Move に入れてください", "処理を中止します"}, Messages.Skip(1))
                Assert.Equal("", Record("b2")(5))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 6: "wz.text" loads the board, the side to move and the record of wz.txt.
    ''' </summary>
    <Fact>
    Public Sub LoadsAWzFile()
        Run(Sub()
                Dim f = Open()
                ' A game stepped to its 44th move; "wz.text" starts the move count afresh.
                f.txt_kifu2.Text = Game
                f.file_exe3.PerformClick()
                For i = 1 To 44
                    f.forward_exe.PerformClick()
                Next
                LoadWz(f, "f5d6c3d3c4", False, After("f5d6c3d3c4"))
                Assert.Equal(After("f5d6c3d3c4"), Board(f))
                Assert.True(f.rd_white.Checked)
                Assert.Equal("f5d6c3d3c4", f.txt_kifu.Text)
                f.rd_c_white.Checked = True
                f.start_exe.PerformClick()
                ClickMove(f, "f4")
                f.send_exe.PerformClick()
                Assert.Equal({"b1に送りました"}, Messages)
                Assert.Equal("f5d6c3d3c4f4", Record("b1")(8))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 7: "ReSow Pic." shows the started position again.
    ''' </summary>
    <Fact>
    Public Sub ShowsTheStartedPositionAgain()
        Run(Sub()
                Dim f = Open()
                SetUp(f, "d5e4f5e5", "d4", f.rd_white, f.rd_c_white)
                ClickMove(f, "f6")
                f.reshow_pic.PerformClick()
                Assert.Equal(Position, Board(f))
                Assert.Equal("", f.txt_kifu.Text)
                ' Without a side to move it stops and stays in Set Mode.
                f.SelectNew.PerformClick()
                f.reshow_pic.PerformClick()
                Assert.Equal({"初期設定局面の手番が設定されていません。", "中断します"}, Messages)
                Assert.True(f.ck_mode.Checked)
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 8: "Insert" after a record opens the slot after it for a problem from its record.
    ''' </summary>
    <Fact>
    Public Sub InsertsAProblemAfterARecord()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "a1")
                f.insert_exe.PerformClick()
                Assert.Equal("f5d6c3d3", f.txt_kifu2.Text)
                f.back_exe.PerformClick()
                ClickMove(f, "d3")
                f.send_exe.PerformClick()
                Assert.Equal({"a2に送りました"}, Messages)
                Assert.Equal({After("f5d6c3") & "O*", "d3", "*", "f5d6c3d3"}, Record("a2").Skip(5))
                Assert.Equal("q5", Record("a3")(4))
                Assert.Equal("q5(0)", Find(Of Button)(f, "a3").Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 8: Ctrl+click on a record button writes the data on the form as "Send data" does.
    ''' </summary>
    <Fact>
    Public Sub WritesTheDataOnCtrlClick()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "a1")
                f.insert_exe.PerformClick()
                f.back_exe.PerformClick()
                ClickMove(f, "d3")
                WithCtrl(Sub() Press(f, "a5"))
                Assert.Equal({"Ctrlキーが押されています。", "a2に送りました"}, Messages)
                Assert.StartsWith(After("f5d6c3") & "O*", Record("a2")(5))
                Assert.Equal({"d3", "*", "f5d6c3d3"}, Record("a2").Skip(6))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 18: each Select menu selects the text of its box.
    ''' </summary>
    <Fact>
    Public Sub MenusSelectTheirText()
        Run(Sub()
                Dim f = Open()
                For Each pair In {Tuple.Create(f.SelectPic, f.txt_pic), Tuple.Create(f.SelectMovement, f.txt_kifu), Tuple.Create(f.SelectRecord, f.txt_kifu2)}
                    pair.Item2.Text = "f5d6"
                    pair.Item2.SelectionLength = 0
                    pair.Item1.PerformClick()
                    Assert.Equal("f5d6", pair.Item2.SelectedText)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub CountsAndNamesFollowTheirRules()
        Run(Sub()
                Dim f = Open()
                Assert.Equal(1, f.n_count(Position))
                Assert.Equal(-4, f.n_count(""))
                Assert.Equal(59, Form1.CountChar(Position, "-"c))
                Assert.Equal("a", f.alf_make("a1"))
                Assert.Equal("ab", f.alf_make("ab"))
                For Each name In {"z26", "aa1", "an_sum", "ckbam3"}
                    Find(Of Control)(f, name)
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' What input_data reads, output_data writes back unchanged.
    ''' </summary>
    <Fact>
    Public Sub SavesWhatItRead()
        Run(Sub()
                Dim f = Open("problems.csv")
                f.output_data()
                Assert.Equal(File.ReadAllText(Path.Combine(Dir, "problems.csv")), File.ReadAllText(DataFile))
            End Sub)
    End Sub

    ''' <summary>
    ''' Black players' problems go to odd groups, White players' to even ones, unless a free slot
    ''' or a group is chosen; a chosen slot that is taken gives the first free one.
    ''' </summary>
    <Fact>
    Public Sub ChoosesTheSlot()
        Run(Sub()
                Dim f = Open("problems.csv")
                Prepare(f, "f5d6c3d3", f.rd_c_black, "c4")
                f.send_exe.PerformClick()
                Prepare(f, "f5d6c3", f.rd_c_white, "d3")
                f.send_exe.PerformClick()
                Prepare(f, "f5d6c3d3", f.rd_c_black, "c4")
                f.Comb_1.SelectedItem = "e"
                f.Comb_2.SelectedItem = "4"
                f.send_exe.PerformClick()
                Prepare(f, "f5d6c3", f.rd_c_white, "d3")
                f.Comb_1.SelectedItem = "a"
                f.Comb_2.SelectedItem = "1"
                f.send_exe.PerformClick()
                Prepare(f, "f5d6c3", f.rd_c_white, "d3")
                f.Comb_1.SelectedItem = "c"
                f.send_exe.PerformClick()
                Assert.Equal({"a3に送りました", "b2に送りました", "e4に送りました", "b3に送りました", "c3に送りました"}, Messages)
                Assert.Equal(After("f5d6c3") & "OO", Record("b2")(5))
                Assert.Equal("dummy", Record("e4")(4))
                Assert.Equal("q1", Record("a1")(4))
                ' With every slot of the odd groups taken, a Black player's problem is not stored.
                Dim lines = File.ReadAllLines(DataFile)
                For k = 49 To 49 + 40 * 27 - 1
                    If ((k - 49) \ 27) Mod 2 = 0 Then lines(k) = lines(k).Replace(",0,0,,,", ",0,0,," & New String("-"c, 64) & ",")
                Next
                File.WriteAllLines(DataFile, lines)
                f = Open(Nothing)
                Prepare(f, "f5d6c3d3", f.rd_c_black, "c4")
                f.send_exe.PerformClick()
                Assert.Equal({"処理を中止します"}, Messages)
            End Sub)
    End Sub

    ''' <summary>
    ''' "Insert" on a group's second last record moves its last record to the next group's first
    ''' slot and the next group's records one on, up to its first free slot.
    ''' </summary>
    <Fact>
    Public Sub InsertMovesRecordsAcrossTheGroupEnd()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "a25")
                f.insert_exe.PerformClick()
                Assert.Equal({"q25", "", "q26", "q2"}, {"a25", "a26", "b1", "b2"}.Select(Function(n) Record(n)(4)))
                ' The next group's free b2 ends the move: its later records and the group after stay.
                Assert.Equal({"", "q8", "q9", "q3!"}, {"b3", "b25", "b26", "c1"}.Select(Function(n) Record(n)(4)))
            End Sub)
    End Sub

End Class
