Imports System.IO
Imports System.Reflection

''' <summary>
''' Jobs 9 to 11, 13 to 17 and 19: practising problems, and the rules they rest on.
''' </summary>
Public Class PractiseTests

    ''' <summary>
    ''' Job 9: a record button shows its position, and a right answer is played and answered.
    ''' </summary>
    <Fact>
    Public Sub PractisesAProblem()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "a1")
                Assert.Equal(After("f5d6c3d3"), Board(f))
                ClickMove(f, "c4")
                Assert.Equal({"終了です", "パーフェクトです！"}, Messages)
                Assert.Equal(After("f5d6c3d3c4f4"), Boards(0))
                Assert.Equal("q1(1)", Find(Of Button)(f, "a1").Text)
                Assert.Equal({"1", "0"}, Record("a1").Skip(2).Take(2))
                ' The ended problem takes no more clicks.
                Assert.False(f.PictureBox1.Enabled)
            End Sub)
    End Sub

    ''' <summary>
    ''' A wrong click counts a mistake and the recorded move is played; Color Clear resets it.
    ''' </summary>
    <Fact>
    Public Sub CountsAMistake()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "a1")
                ClickMove(f, "c3")
                Assert.Equal({"!", "終了です", "1回間違えました"}, Messages)
                Assert.Equal(After("f5d6c3d3c4f4"), Boards(1))
                Assert.Equal(Color.SkyBlue, Find(Of Button)(f, "a1").BackColor)
                Assert.Equal("1", Record("a1")(3))
                f.ck_color_clear.Checked = True
                Press(f, "a1")
                Assert.Equal("0", Record("a1")(3))
                Assert.Equal(Color.White, Find(Of Button)(f, "a1").BackColor)
            End Sub)
    End Sub

    ''' <summary>
    ''' With Auto Reverse a White player's board is drawn turned, and clicks follow the drawing.
    ''' </summary>
    <Fact>
    Public Sub TurnsAWhitePlayersBoard()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "b1")
                Dim shot As New Bitmap(f.PictureBox1.Width, f.PictureBox1.Height)
                f.PictureBox1.DrawToBitmap(shot, New Rectangle(Point.Empty, shot.Size))
                ' White's d6 is drawn on the square of e3, Black's c3 on that of f6.
                Assert.Equal(Color.White.ToArgb(), shot.GetPixel(15 + 48 * 4 + 24, 15 + 48 * 2 + 24).ToArgb())
                Assert.Equal(Color.Black.ToArgb(), shot.GetPixel(15 + 48 * 5 + 24, 15 + 48 * 5 + 24).ToArgb())
                ClickSquare(f, 7 - 3, 7 - 2)
                Assert.Equal({"終了です", "パーフェクトです！"}, Messages)
                Assert.Equal(After("f5d6c3d3c4"), Boards(0))
            End Sub)
    End Sub

    ''' <summary>
    ''' Where the player does not move first, the opponent's first recorded move is played.
    ''' </summary>
    <Fact>
    Public Sub PlaysTheOpponentsFirstMove()
        Run(Sub()
                Dim f = Open()
                Prepare(f, "f5d6c3", f.rd_c_black, "d3c4")
                f.send_exe.PerformClick()
                Press(f, "a1")
                Assert.Equal(After("f5d6c3d3"), Board(f))
                ClickMove(f, "c4")
                Assert.Equal({"a1に送りました", "終了です", "パーフェクトです！"}, Messages)
                Assert.Equal(After("f5d6c3d3c4"), Boards(1))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 10: with Show checked a record button replays its moves by itself.
    ''' </summary>
    <Fact>
    Public Sub ShowsAProblemsMoves()
        Run(Sub()
                Dim f = Open("problems.csv")
                f.ck_show.Checked = True
                f.TrackBar1.Value = 2000
                Press(f, "a1")
                Assert.Equal({"終了です"}, Messages)
                Assert.Equal(After("f5d6c3d3c4f4"), Boards(0))
            End Sub)
    End Sub

    ''' <summary>
    ''' A problem from late in a game is shown to the end of its record, by "Black(n)" in input
    ''' mode and by its button.
    ''' </summary>
    <Fact>
    Public Sub ShowsALateProblemToTheEndOfItsRecord()
        Run(Sub()
                Dim f = Open()
                Prepare(f, Game.Substring(0, 60), f.rd_c_black, Game.Substring(60, 20))
                f.send_exe.PerformClick()
                f = Open(Nothing)
                ' A move typed in Initial Move on the start board, and deleted, leaves input mode.
                f.txt_kifu.Text = "f5"
                f.txt_kifu.Text = ""
                f.ck_show.Checked = True
                f.TrackBar1.Value = 0
                f.Black_exe.PerformClick()
                Assert.Equal(After(Game.Substring(0, 80)), Board(f))
                f.TrackBar1.Value = 2000
                Press(f, "a1")
                Assert.Equal({"終了です", "終了です"}, Messages)
                Assert.Equal(After(Game.Substring(0, 80)), Board(f))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 11: "Black(n)" and "White(n)" practise a problem for that player.
    ''' </summary>
    <Fact>
    Public Sub PractisesARandomProblemOfAColour()
        Run(Sub()
                Dim f = Open("problems.csv")
                f.Black_exe.PerformClick()
                Assert.Equal(After("f5d6c3d3"), Board(f))
                ClickMove(f, "c4")
                f.White_exe.PerformClick()
                Assert.Equal("q2(1)", f.White_exe.Text)
                Assert.Equal(After("f5d6c3"), Board(f))
                ClickSquare(f, 7 - 3, 7 - 2)
                Assert.Equal({"終了です", "パーフェクトです！", "終了です", "パーフェクトです！"}, Messages)
                Assert.Equal(After("f5d6c3d3c4f4"), Boards(0))
                Assert.Equal(After("f5d6c3d3c4"), Boards(2))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 13: "Abst" replays every checked record, asking after each; No stops it.
    ''' </summary>
    <Fact>
    Public Sub ReplaysTheCheckedRecords()
        Run(Sub()
                Dim f = Open("problems.csv")
                f.TrackBar1.Value = 0
                f.Abst_exe.PerformClick()
                Assert.Equal({"処理を続けますか？", "処理を続けますか？", "Abstを終了します"}, Messages)
                Assert.Equal(After("f5d6c3d3c4f4"), Boards(0))
                Assert.Equal("Abst(1)", f.Abst_exe.Text)
                Answers.Enqueue(DialogResult.No)
                f.Abst_exe.PerformClick()
                Assert.Equal({"処理を続けますか？", "Abstを終了します"}, Messages.Skip(3))
                Assert.Equal("Abst(2)", f.Abst_exe.Text)
                Assert.Contains("Abst,2,", File.ReadAllText(DataFile))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 14: a record's check box toggles its mark, kept in the file for the next start.
    ''' </summary>
    <Fact>
    Public Sub MarksARecord()
        Run(Sub()
                Dim f = Open("problems.csv")
                Press(f, "ckbb1")
                Assert.Equal("*", Record("b1")(7))
                Press(f, "ckba1")
                Assert.Equal("", Record("a1")(7))
                f = Open(Nothing)
                Assert.True(Find(Of CheckBox)(f, "ckbb1").Checked)
                Assert.False(Find(Of CheckBox)(f, "ckba1").Checked)
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 15: "All Color Clear" sets every mistake count to 0.
    ''' </summary>
    <Fact>
    Public Sub ClearsAllColours()
        Run(Sub()
                Dim f = Open("problems.csv")
                f.Color_clear_exe.PerformClick()
                Assert.All({"d1", "d4", "d8"}, Sub(n) Assert.Equal(Color.White, Find(Of Button)(f, n).BackColor))
                Assert.DoesNotContain(File.ReadAllLines(DataFile).Skip(49), Function(l) l <> "" AndAlso l.Split(","c)(3) <> "0")
            End Sub)
    End Sub

    ''' <summary>
    ''' The colour of a record button by its mistakes.
    ''' </summary>
    <Fact>
    Public Sub ColoursFollowTheMistakes()
        Run(Sub()
                Dim f = Open("problems.csv")
                Assert.Equal({Color.White, Color.SkyBlue, Color.SkyBlue, Color.Chartreuse, Color.Chartreuse, Color.Yellow, Color.Yellow, Color.Red, Color.Red},
                             {"d26", "d1", "d2", "d3", "d4", "d5", "d6", "d7", "d8"}.Select(Function(n) Find(Of Button)(f, n).BackColor))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 16: "初期化" saves and returns to a new board and a cleared form.
    ''' </summary>
    <Fact>
    Public Sub StartsAfresh()
        Run(Sub()
                Dim f = Open()
                f.SelectNew.PerformClick()
                f.txt_pic.Text = "x"
                f.txt_memo.Text = "memo"
                f.exe.PerformClick()
                Assert.Equal(After(""), Board(f))
                Assert.Equal("", f.txt_pic.Text & f.txt_memo.Text)
                Assert.Equal("an_sum", Record("an_sum")(1))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 17: Till and Auto Reverse are saved and restored at the next start.
    ''' </summary>
    <Fact>
    Public Sub KeepsTheSettings()
        Run(Sub()
                Dim f = Open()
                f.Comb_till.Text = "50"
                f.ck_auto_reverse.Checked = False
                f.exe.PerformClick()
                Assert.Contains("Black,0,White,0,Till,50,Abst,0,AutoReverse,0", File.ReadAllLines(DataFile))
                f = Open(Nothing)
                Assert.Equal("50", f.Comb_till.Text)
                Assert.False(f.ck_auto_reverse.Checked)
            End Sub)
    End Sub

    ''' <summary>
    ''' A game ends on a full board, when neither side can move, when a colour is gone, and at
    ''' Till.
    ''' </summary>
    <Fact>
    Public Sub EndsTheGame()
        Run(Sub()
                Dim f = Open()
                For Each squares In {"-O*" & New String("O"c, 61), "-O*" & New String("-"c, 60) & "O", "-O*" & New String("-"c, 61)}
                    LoadWz(f, "f5", True, squares)
                    f.rd_c_black.Checked = True
                    f.start_exe.PerformClick()
                    ClickMove(f, "a1")
                Next
                Assert.Equal({" 3対 61で白の勝ち", "パーフェクトです！", " 3対 1で黒の勝ち", "パーフェクトです！", " 3対 0で黒の勝ち", "パーフェクトです！"}, Messages)
                Messages.Clear()
                Boards.Clear()
                f.SelectNew.PerformClick()
                f.txt_kifu2.Text = Game
                f.file_exe3.PerformClick()
                For i = 1 To 44
                    f.forward_exe.PerformClick()
                Next
                Assert.Empty(Messages)
                f.forward_exe.PerformClick()
                Assert.Equal({"終了です", "パーフェクトです！"}, Messages)
                Assert.Equal(After(Game.Substring(0, 90)), Boards(0))
            End Sub)
    End Sub

    ''' <summary>
    ''' group_make splits candidate records by their move at a step, the first of each kept.
    ''' </summary>
    <Fact>
    Public Sub GroupsCandidatesByTheirMove()
        Run(Sub()
                Dim f = Open()
                Dim field = Function(name As String) GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim orders = CType(field("O_Order2").GetValue(f), String(,))
                Dim items = CType(field("defined_item_no").GetValue(f), Integer())
                field("Number2").SetValue(f, 3)
                For Each c In {Tuple.Create(1, 2, "d3"), Tuple.Create(2, 5, "c4"), Tuple.Create(3, 7, "d3")}
                    items(c.Item1) = c.Item2
                    orders(3, c.Item2) = c.Item3
                Next
                f.group_make(3)
                Assert.Equal(2, field("group_no").GetValue(f))
                Assert.Equal({"d3", "c4"}, CType(field("group_data").GetValue(f), String()).Skip(1).Take(2))
                Dim members = CType(field("group_item_no").GetValue(f), Integer(,))
                Assert.Equal({2, 7, 5}, {members(1, 1), members(2, 1), members(1, 2)})
                Assert.Equal({2, 1}, CType(field("group_item_max").GetValue(f), Integer()).Skip(1).Take(2))
            End Sub)
    End Sub

    ''' <summary>
    ''' Job 19: Pictures reads the squares and the side to move from a dropped board image.
    ''' </summary>
    <Fact>
    Public Sub ReadsABoardImage()
        Run(Sub()
                Open()
                Dim position = After("f5d6")
                Dim image = Path.Combine(Dir, "board.png")
                Using bmp As New Bitmap(400, 400), g = Graphics.FromImage(bmp)
                    g.Clear(Color.Green)
                    For k = 0 To 63
                        If position(k) <> "-"c Then g.FillEllipse(If(position(k) = "*"c, Brushes.Black, Brushes.White), 50 * (k Mod 8) + 5, 50 * (k \ 8) + 5, 40, 40)
                    Next
                    bmp.Save(image)
                End Using
                Dim p As New Pictures
                Dim answers As New List(Of String)
                AddHandler p.AnswerChanged, Sub(s, e) answers.Add(e.Answer)
                p.Show()
                Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {image}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                Dim drag = Sub(x As Integer, y As Integer)
                               Raise(p.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                               Raise(p.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x, y, 0))
                               Raise(p.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                           End Sub
                ' A drag before any image, and text dragged over the box, are refused.
                drag(400, 400)
                Raise(p.PictureBox1, "OnDragEnter", New DragEventArgs(New DataObject(DataFormats.Text, "f5"), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None))
                Assert.Equal("", p.txt_ans.Text)
                Raise(p.PictureBox1, "OnDragEnter", drop)
                Raise(p.PictureBox1, "OnDragDrop", drop)
                drag(400, 400)
                ' 58 empty squares, an even number: "*".
                Assert.Equal(position & "*", p.txt_ans.Text)
                Assert.Equal(position & "*", Clipboard.GetText())
                Assert.Equal(position & "*", answers.Last())
                ' A drag that ends past the image is cut at its edge.
                drag(450, 450)
                Assert.Equal(position & "*", p.txt_ans.Text)
                p.Clear_exe.PerformClick()
                Assert.Equal("", p.txt_ans.Text & p.lbl_file_name.Text)
            End Sub)
    End Sub

End Class
