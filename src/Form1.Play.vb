' Runs a black-and-white game on an 8-by-8 board drawn in PictureBox1, either as free entry of
' moves or as practice in which each click is checked against stored move lists. Start splits
' Line_data into two-character move codes. A click is mapped to a cell by CellFromPoint and played
' through Grid.Put, and ChangeTurn then decides whether the game ends, a side passes or play
' continues. In practice mode the other side's replies come from exe_c, which follows a single
' list in Cell_x and cell_y, or from exe_c2, which follows several candidate lists in O_Order2
' narrowed by group_make. The shared fields Number, Turn, end_status and passed carry state
' between these steps, and end_exe or end_exe2 update the counters and reset the board when a run
' finishes.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a practice run from Line_data. When the player's colour differs from initial_color,
    ''' it plays the first recorded move for the other side after a one-second pause, so the player
    ''' starts on their own turn.
    ''' </summary>
    Private Sub Start()

        PictureBox1.Enabled = True

        ' A game starts with four discs, so the label shows moves played: 2 black plus 2 white
        ' minus 4 gives 0.
        lbl_nm.Text = Grid(CellStatus.Black) + Grid(CellStatus.White) - 4
        lbl_nm.Update()

        ' Each move is two characters, so a 6-character Line_data gives Max 3, with O_Order(1..3)
        ' holding characters 1-2, 3-4 and 5-6.
        Max = Len(Line_data) / 2

        For i = 1 To Max
            O_Order(i) = Mid(Line_data, 1 + 2 * (i - 1), 2)
        Next i

        ' This runs after O_Order is filled and before the first replayed move reads Cell_x and
        ' cell_y.
        analyze()
        number_show()

        If PlayerColor <> initial_color Then

            ' DoEvents lets the board and label repaint before the sleep blocks the UI thread for
            ' one second.
            Application.DoEvents()
            Threading.Thread.Sleep(1000)

            ' Number is advanced before it is used as the index, so after initialize has set it to
            ' 0 the automatic first move reads Cell_x(1) and cell_y(1).
            Number += 1
            ' An initial_color of 1 means the record starts with black, and any other value starts
            ' with white.
            If initial_color = 1 Then
                Turn = CellStatus.Black
            Else
                Turn = CellStatus.White
            End If

            ' When Put returns False, neither the last-move marker nor the turn changes.
            If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
                xp_n = Cell_x(Number)
                yp_n = cell_y(Number)
                ChangeTurn()
            End If

            PictureBox1.Enabled = True

        Else
            ' When the player moves first, Turn is just the player's colour and no automatic move
            ' is played.
            If PlayerColor = CellStatus.Black Then
                Turn = CellStatus.Black
            Else
                Turn = CellStatus.White
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repaints the board from Grid, passing the last played cell xp_n, yp_n, the cross flag and
    ''' the orientation upside.
    ''' </summary>
    Private Sub PictureBox1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Grid.Draw(e.Graphics, xp_n, yp_n, cross, upside)
    End Sub

    ''' <summary>
    ''' Called right after a move is put, while Turn still holds the side that just moved. It
    ''' refreshes the display and then checks, in order, for the move limit, a full board, no moves
    ''' for either side and a colour with no discs. Otherwise it hands the turn to the other side or
    ''' records a pass.
    ''' </summary>
    Public Sub ChangeTurn()

        ' The radio buttons show the next side to move, so they are set opposite to Turn. When
        ' input_mode is above 1 they are left alone.
        If input_mode <= 1 Then
            If Turn = CellStatus.Black Then
                rd_white.Checked = True
            Else
                rd_black.Checked = True
            End If
        End If

        PictureBox1.Invalidate()

        lbl_nm.Text = Grid(CellStatus.Black) + Grid(CellStatus.White) - 4
        lbl_nm.Update()

        ' The Comb_till limit applies only while empty cells remain, so a board filled by the
        ' limiting move falls through to the result branch. Example: with a limit of 20, Number 20
        ' and 30 empty cells, the run stops here with no winner message.
        If Number >= Val(Comb_till.Text) And Grid(CellStatus.Nothing) <> 0 Then

            If multiple_try Then
                MsgBox("終了です")
                end_exe2()
            ElseIf double_try Then
                MsgBox("終了です")
                end_exe2()
            Else
                MsgBox("終了です")
                end_exe()
            End If

            ' Setting end_status keeps the click handler from playing automatic replies after this
            ' ending.
            end_status = True

        ElseIf Grid(CellStatus.Nothing) = 0 Then '決着がついた場合

            ' The result depends only on the disc counts. num_count is raised after end_exe, which
            ' for input_mode 0 or below has just reset it to 0.
            If Grid(CellStatus.Black) > Grid(CellStatus.White) Then
                MsgBox(Str(Grid(CellStatus.Black)) + "対" + Str(Grid(CellStatus.White)) + "で黒の勝ち")
                ' double_exe selects the multi-record reset end_exe2 instead of end_exe.
                If double_exe = False Then
                    end_exe()
                Else
                    end_exe2()
                End If
                num_count += 1
            ElseIf Grid(CellStatus.Black) < Grid(CellStatus.White) Then
                MsgBox(Str(Grid(CellStatus.Black)) + "対" + Str(Grid(CellStatus.White)) + "で白の勝ち")
                If double_exe = False Then
                    end_exe()
                Else
                    end_exe2()
                End If
                num_count += 1
            Else
                MsgBox("引き分け")
                If double_exe = False Then
                    end_exe()
                Else
                    end_exe2()
                End If
                num_count += 1
            End If

        ElseIf Grid.PuttableCount(CellStatus.Black) = 0 And Grid.PuttableCount(CellStatus.White) = 0 _
                                                            Then

            ' Reached when empty cells remain but neither colour can move. The winner is decided
            ' by the same count comparison used for a full board.
            If Grid(CellStatus.Black) > Grid(CellStatus.White) Then
                MsgBox(Str(Grid(CellStatus.Black)) + "対" + Str(Grid(CellStatus.White)) + "で黒の勝ち")
                If double_exe = False Then
                    end_exe()
                Else
                    end_exe2()
                End If
                num_count += 1
            ElseIf Grid(CellStatus.Black) < Grid(CellStatus.White) Then
                MsgBox(Str(Grid(CellStatus.Black)) + "対" + Str(Grid(CellStatus.White)) + "で白の勝ち!")
                If double_exe = False Then
                    end_exe()
                Else
                    end_exe2()
                End If
                num_count += 1
            Else
                MsgBox("引き分け")
                If double_exe = False Then
                    end_exe()
                Else
                    end_exe2()
                End If
                num_count += 1
            End If
        ElseIf Grid(CellStatus.Black) = 0 Then
            MsgBox("白の勝ち")
            If double_exe = False Then
                end_exe()
            Else
                end_exe2()
            End If
            num_count += 1
        ElseIf Grid(CellStatus.White) = 0 Then
            MsgBox("黒の勝ち")
            If double_exe = False Then
                end_exe()
            Else
                end_exe2()
            End If
            num_count += 1
        Else
            ' If the side now to move has no legal move, the turn goes back to the other side and
            ' passed is set. This lets the click handler's auto-play loop see the pass.
            If Turn = CellStatus.Black Then
                Turn = CellStatus.White
                CellStatus_now = CellStatus.White
            Else
                Turn = CellStatus.Black
                CellStatus_now = CellStatus.Black
            End If

            ' The branch above has ruled out both sides being stuck, so a pass here leaves the
            ' side that just moved with at least one legal move.
            If Grid.PuttableCount(Turn) = 0 Then
                MsgBox("パスです")
                If Turn = CellStatus.Black Then
                    Turn = CellStatus.White
                    CellStatus_now = CellStatus.White
                Else
                    Turn = CellStatus.Black
                End If
                passed = True

            End If

            num_count += 1
            number_show()

        End If
    End Sub

    ''' <summary>
    ''' Finishes a single-record run. It reports mistakes except in input_mode 5. Input_mode 5 only
    ''' clears the board, input_mode 0 or below fully resets and records statistics, and other modes
    ''' keep the board as it is.
    ''' </summary>
    Public Sub end_exe()

        If input_mode <> 5 Then
            If error_num > 0 Then
                MsgBox(error_num & "回間違えました")
            Else
                MsgBox("パーフェクトです！")
            End If
        End If
        end_status = True

        If input_mode = 5 Then
            Grid.Initialize()
            PictureBox1.Invalidate()
        ElseIf input_mode <= 0 Then

            ' initialize clears the move lists and flags. The assignments after it repeat or
            ' adjust some of those resets for the finished run.
            initialize()
            Grid.Initialize()
            cross = False
            PictureBox1.Invalidate()
            Turn = CellStatus.Black
            Number = 0
            end_status = True
            ck_show.Checked = False
            lbl_now_button.Text = "nothing"
            double_exe = False

            ' With multiple set, the run is counted for both the entry at select_index and the one
            ' at selected_y in column selected_x. Each entry receives the last error_num as its
            ' mistake count.
            If multiple = True Then
                kifu_count(selected_x, select_index) = kifu_count(selected_x, select_index) + 1 'kifu_countをカウントする
                mistake_num(selected_x, select_index) = error_num
                kifu_count(selected_x, selected_y) = kifu_count(selected_x, selected_y) + 1 'kifu_countをカウントする
                mistake_num(selected_x, selected_y) = error_num
            Else
                kifu_count(selected_x, selected_y) = kifu_count(selected_x, selected_y) + 1 'kifu_countをカウントする
                mistake_num(selected_x, selected_y) = error_num
            End If

            ' The counters are reset only after being written into kifu_count and mistake_num.
            ' This happens before output_data, input_data and display_c run, so those calls see
            ' the updated tables.
            num_count = 0
            multiple = False
            error_num = 0

            output_data()
            input_data()
            display_c()

            ' double_try is set after initialize cleared it, so the next limit check in ChangeTurn
            ' ends through end_exe2. The board stays disabled until Start, exe_Click or the click
            ' handler enables it again.
            double_try = True
            PictureBox1.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Finishes a multi-record run. It clears the board and the stored move data of each data set,
    ''' adds one to the play counts and drops the current group selection.
    ''' </summary>
    Public Sub end_exe2() 'double用

        Grid.Initialize()
        PictureBox1.Invalidate()
        Turn = CellStatus.Black 'コマの向き初期値
        Number = 0
        end_status = True

        '配列の初期化
        For i = 1 To select_data_no
            ' Only entries up to the current max2(i) of each data set are cleared.
            For j = 1 To max2(i)
                O_Order2(j, i) = ""
                Cell_x2(j, i) = 0
                cell_y2(j, i) = 0
            Next j
            o_data(i) = ""
        Next i

        double_exe = False

        ' After a multiple_try run the counts are not raised here. defined_no is read before it is
        ' reset to 0 below, so the count goes to the record group_make last narrowed to.
        If multiple_try = False Then
            kifu_count(selected_x, selected_y) = kifu_count(selected_x, selected_y) + 1 'kifu_countをカウントする
            kifu_count(selected_group_item, defined_no) = kifu_count(selected_group_item, defined_no) + 1 'kifu_countをカウントする
        End If

        multiple_try = False
        group_num = 0
        group_no = 0
        defined_item_data = ""
        defined_one = False
        defined_no = 0 'definedをfalseにする
        lbl_now_button.Text = "nothing"

        ' As in end_exe, the counts are updated before output_data, input_data and display_c run.
        output_data()
        input_data()
        display_c()

    End Sub

    ''' <summary>
    ''' Handles a board click in one of two modes. In input mode it edits cells or plays a free
    ''' move. In output mode it checks the click against the expected move, plays the expected move
    ''' and then lets the other side reply automatically.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As System.EventArgs) Handles PictureBox1.Click

        If rd_input_mode.Checked Then

            ck_mode.Update()

            ' Mode 1 is free editing: the chosen radio button sets the clicked cell's colour
            ' directly, with no legality check, no flipping and no turn change.
            If ck_mode.Checked Then
                mode = 1
            Else
                mode = 0 'データ未入力
            End If

            Dim p As New Point

            If mode = 1 Then
                p = PictureBox1.PointToClient(Cursor.Position)
                If rd_b.Checked Then
                    Grid.CellFromPoint(p.X, p.Y, upside).Status = CellStatus.Black
                    PictureBox1.Invalidate()
                ElseIf rd_w.Checked Then
                    Grid.CellFromPoint(p.X, p.Y, upside).Status = CellStatus.White
                    PictureBox1.Invalidate()
                ElseIf rd_s.Checked Then
                    Grid.CellFromPoint(p.X, p.Y, upside).Status = CellStatus.Nothing
                    PictureBox1.Invalidate()
                End If

            Else

                ' Without ck_mode, a click is a normal move for Turn and is counted and recorded by
                ' kifu only when Put accepts it.
                end_status = False

                p = PictureBox1.PointToClient(Cursor.Position)

                ' CellFromPoint writes the cell indexes into X_Now and Y_Now. A click in the
                ' margin leaves the previous values there.
                CellFromPoint(p.X, p.Y, upside)
                If Grid.Put(Turn, X_Now, Y_Now, upside) Then
                    Number += 1
                    ' The clicked cell is set to Turn after Put succeeds and before ChangeTurn,
                    ' which may switch Turn.
                    Dim cell As Cell = Grid.CellFromPoint(p.X, p.Y, upside)
                    cell.Status = Turn
                    ChangeTurn()
                    PictureBox1.Invalidate()
                    kifu()
                End If

            End If
            number_show()

        ElseIf rd_output_mode.Checked Then

            Dim p As New Point

            p = PictureBox1.PointToClient(Cursor.Position)

            ' Number is advanced before the check, so a wrong click still uses up move Number and
            ' the recorded move is played in its place.
            Number += 1
            CellFromPoint(p.X, p.Y, upside)

            If double_exe = False Then

                ' A matching click is played as the player's move. If Put rejects it, nothing
                ' changes.
                If X_Now = Cell_x(Number) And Y_Now = cell_y(Number) Then 'positionは対になっているＸＹのステータスを示す

                    If Grid.Put(Turn, X_Now, Y_Now, upside) Then
                        Dim cell As Cell = Grid.CellFromPoint(p.X, p.Y, upside)
                        cell.Status = Turn
                        xp_n = X_Now
                        yp_n = Y_Now
                        ChangeTurn()
                    End If

                ElseIf Cell_x(Number) <> 0 Or cell_y(Number) <> 0 Then

                    ' A mismatch counts as one error and the recorded move is played instead. A
                    ' recorded pair of 0,0 counts as no move, so a mismatched click then plays
                    ' nothing and adds no error.
                    MsgBox("!")
                    error_num += 1

                    If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
                        xp_n = Cell_x(Number)
                        yp_n = cell_y(Number)
                        ChangeTurn()
                    End If

                End If

                ' The run ends once move Max has been played, unless ChangeTurn has already ended
                ' it.
                If end_status = False And Number = Max Then
                    MsgBox("終了です")
                    end_exe()
                End If

            Else

                ' Number2 is the move index that group_make uses to compare candidate records.
                Number2 = Number

                ' With one record left, its move at Number2 is the only correct answer. A wrong
                ' click is counted, but play still follows that record.
                If defined_one = True Then '特定アイテムだった場合
                    defined_item_data = O_Order2(Number2, defined_item_no(1))

                    XPoint_Get(defined_item_data)
                    YPoint_Get(defined_item_data)

                    If X_Now = X_Now_P And Y_Now = Y_Now_P Then
                    Else
                        MsgBox("!")
                        error_num += 1
                    End If

                Else 'グループの中にアイテムが選択された場合

                    ' group_make splits the remaining candidate records by their move at this
                    ' index. A click matching one group narrows the candidates to that group's
                    ' records.
                    group_make(defined_item_max) 'グループ再編成　2はグループデータの数

                    Dim select_c As Integer = 0
                    For i = 1 To group_no

                        XPoint_Get(group_data(i))
                        YPoint_Get(group_data(i))

                        If X_Now = X_Now_P And Y_Now = Y_Now_P Then
                            select_c = select_c + 1
                            defined_item_max = group_item_max(i)

                            For j = 1 To group_item_max(i)
                                defined_item_no(j) = group_item_no(j, i)
                            Next j

                            defined_item_data = group_data(i)
                        End If

                    Next i

                    ' With no match, one error is counted and a group is picked at random. For
                    ' example, group_no 3 and Rnd 0.7 give Int(3*0.7+1) = 3, so grp_no always
                    ' falls in 1..group_no.
                    If select_c = 0 Then
                        MsgBox("!")
                        error_num += 1

                        If group_no > 1 Then
                            Randomize()
                            Dim grp_no As Integer = Int(group_no * Rnd() + 1)
                            selected_group = grp_no

                            defined_item_max = group_item_max(grp_no)
                            For j = 1 To defined_item_max
                                defined_item_no(j) = group_item_no(j, grp_no)
                            Next j
                            defined_item_data = group_data(grp_no)

                        Else

                            ' With a single group every candidate shares group_data(1), so
                            ' defined_item_no needs no narrowing.
                            defined_item_data = group_data(1)

                        End If

                    End If

                End If

                ' The chosen code is turned into X_Now_P and Y_Now_P, and that move is placed
                ' whether or not the click matched.
                XPoint_Get(defined_item_data)
                YPoint_Get(defined_item_data)

                If Grid.Put(Turn, X_Now_P, Y_Now_P, upside) Then
                    xp_n = X_Now_P
                    yp_n = Y_Now_P
                    ChangeTurn()
                End If

                ' max2(defined_no) is the length of the record being followed, and reaching it
                ' ends the run.
                If end_status = False And Number = max2(defined_no) Then
                    MsgBox("終了です")
                    end_exe2()
                End If

            End If

            ' The automatic reply runs only if the player's move has not ended the game.
            If end_status <> True Then '相手と手番が当番になるまでループ

                ' If the other side passed after the player's move, the turn is already back with
                ' the player, so no reply is played.
                If passed = True Then
                    If Turn = PlayerColor Then
                        passed = False
                        GoTo PP
                    End If
                End If

                Do
                    If double_exe = False Then

                        exe_c()

                        If end_status = False And Number = Max Then
                            MsgBox("終了です")
                            end_exe()
                        End If
                    Else
                        exe_c2()

                        If end_status = False And Number = max2(defined_no) Then
                            MsgBox("終了です")
                            end_exe2()
                        End If

                    End If

                    ' Without a pass, one opponent move returns the turn to the player. After a
                    ' pass that leaves the opponent to move, passed is cleared and another move is
                    ' played.
                    If passed = False Then Exit Do
                    If Turn <> PlayerColor Then
                        passed = False
                    Else
                        Exit Do
                    End If
                Loop
            Else
            End If
' Reached after auto-play or directly after a pass to the player. The board is enabled again only
' when no game ending above has set end_status, which is cleared here.
PP:
            If end_status = False Then PictureBox1.Enabled = True
            end_status = False
        End If

    End Sub

    ''' <summary>
    ''' Plays the next recorded move for the other side from Cell_x and cell_y. The board is
    ''' disabled first so clicks are not handled during the pause. DoEvents lets the previous move
    ''' repaint before the 500 ms sleep blocks the UI thread.
    ''' </summary>
    Public Sub exe_c()

        Number += 1
        PictureBox1.Enabled = False

        Application.DoEvents()
        Threading.Thread.Sleep(500)

        If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
            xp_n = Cell_x(Number)
            yp_n = cell_y(Number)
            ChangeTurn()
        End If

    End Sub

    ''' <summary>
    ''' Plays the other side's next move when several records are followed. If one record remains,
    ''' its code at the new Number is used. Otherwise the candidates are regrouped, a random group
    ''' is chosen and defined_item_no is narrowed to it, after a 300 ms pause.
    ''' </summary>
    Public Sub exe_c2()

        Number += 1
        PictureBox1.Enabled = False

        Application.DoEvents()
        Threading.Thread.Sleep(300)

        Number2 = Number

        If defined_one = True Then '特定アイテムだった場合
            defined_item_data = O_Order2(Number2, defined_item_no(1))

        Else

            group_make(defined_item_max) 'グループ再編成　2はグループデータの数

            If group_no > 1 Then '各々１個ずつの場合

                Randomize()
                Dim grp_no As Integer = Int(group_no * Rnd() + 1)
                selected_group = grp_no

                defined_item_max = group_item_max(grp_no)
                For j = 1 To defined_item_max
                    defined_item_no(j) = group_item_no(j, grp_no)
                Next j
                defined_item_data = group_data(grp_no)

            Else

                defined_item_data = group_data(1)

            End If

        End If

        XPoint_Get(defined_item_data)
        YPoint_Get(defined_item_data)

        If Grid.Put(Turn, X_Now_P, Y_Now_P, upside) Then
            xp_n = X_Now_P
            yp_n = Y_Now_P
            ChangeTurn()
        End If

    End Sub

    ''' <summary>
    ''' Groups the candidate records in defined_item_no(1..data_max) by their move code at Number2.
    ''' Afterwards group_no is the number of distinct codes, group_data(g) holds each code, and
    ''' group_item_max(g) with group_item_no(·, g) list the records that share it.
    ''' </summary>
    Public Sub group_make(ByVal data_max As Integer)

        '各グループのアイテム数　
        Dim group_item_max3(24) As String 'グループのデータ(max)
        Dim a(24) As Integer
        Dim b(200, 200) As Integer
        Dim c(200) As Boolean

        ' The first pass builds, for every candidate, the list of candidates with the same code,
        ' so equal codes produce identical lists.
        For i = 1 To data_max 'グループのデータbは(比較元)
            Dim a_max As Integer = 0
            For j = 1 To data_max 'グループのデータm(比較先)
                If O_Order2(Number2, defined_item_no(i)) = O_Order2(Number2, defined_item_no(j)) Then
                    a_max = a_max + 1
                    group_item_no(a_max, i) = defined_item_no(j)
                    group_data(i) = O_Order2(Number2, defined_item_no(i))
                End If
            Next j
            group_item_max(i) = a_max
        Next i

        a(1) = group_item_max(1)
        For j = 1 To group_item_max(1)
            b(j, 1) = group_item_no(j, 1)
        Next j

        ' c marks each later candidate whose code already appeared earlier, and c(1) is never
        ' marked.
        For i = 1 To data_max - 1
            For j = i + 1 To data_max
                If group_data(i) = group_data(j) Then
                    c(j) = True
                End If
            Next j
        Next i
        '各々のデータ数
        Dim c_max As Integer = 0
        ' Example: candidates 4, 7 and 9 with codes X, Y, X give lists {4,9}, {7} and {4,9}.
        ' Candidate 3 is marked, which leaves group 1 {4,9} with code X and group 2 {7} with code
        ' Y, so group_no is 2.
        For i = 1 To data_max
            If c(i) = False Then
                c_max = c_max + 1
                a(c_max) = group_item_max(i)
                For j = 1 To group_item_max(i)
                    b(j, c_max) = group_item_no(j, i)
                Next j
                ' group_item_max3 holds codes despite its name. Together with a, it has room for
                ' at most 24 groups.
                group_item_max3(c_max) = group_data(i)
            End If
        Next i
        group_no = c_max
        For i = 1 To group_no
            group_item_max(i) = a(i)
            For j = 1 To group_item_max(i)
                group_item_no(j, i) = b(j, i)
            Next j
            group_data(i) = group_item_max3(i)
        Next i

        ' When one record is left, defined_one switches later calls from grouping to reading that
        ' record directly through defined_no.
        If group_no = 1 And group_item_max(1) = 1 Then
            defined_no = group_item_no(1, 1)
            defined_one = True
        End If

    End Sub

    ''' <summary>
    ''' Maps a click point to board indexes in X_Now and Y_Now. Cells are 48 pixels wide after a
    ''' 15-pixel margin, with cell i running from above 15+48i up to 15+48(i+1). Example: X 100 lies
    ''' in (63,111], so i is 1, and X_Now becomes 1 when pp is True or 6 when the board is flipped.
    ''' Points at 15 or less, or beyond 399, keep the old value.
    ''' </summary>
    Public Sub CellFromPoint(ByVal X As Integer, ByVal Y As Integer, ByVal pp As Boolean)

        If pp = True Then
            For i = 0 To 7
                If X > i * 48 + 15 And X <= (i + 1) * 48 + 15 Then
                    X_Now = i
                End If
            Next i
            For i = 0 To 7
                If Y > i * 48 + 15 And Y <= (i + 1) * 48 + 15 Then
                    Y_Now = i
                End If
            Next i
        Else
            For i = 0 To 7
                If X > i * 48 + 15 And X <= (i + 1) * 48 + 15 Then
                    X_Now = 7 - i
                End If
            Next i
            For i = 0 To 7
                If Y > i * 48 + 15 And Y <= (i + 1) * 48 + 15 Then
                    Y_Now = 7 - i
                End If
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Turns each stored move code of every data set into coordinates in Cell_x2 and cell_y2,
    ''' reading X_Now_P and Y_Now_P after XPoint_Get and YPoint_Get.
    ''' </summary>
    Public Sub analyze_2(ByVal select_data_no As Integer)

        For i = 1 To select_data_no '対の数（4個）
            For j = 1 To max2(i) '個別データの数
                XPoint_Get(O_Order2(j, i))
                YPoint_Get(O_Order2(j, i))

                Cell_x2(j, i) = X_Now_P
                cell_y2(j, i) = Y_Now_P
            Next j
        Next i

    End Sub

    ''' <summary>
    ''' Prepares free editing: it checks ck_mode so board clicks set cell colours, clears the board
    ''' and text boxes, and empties cell_status and kifu_status.
    ''' </summary>
    Public Sub mode_out()

        ck_mode.Checked = True
        Grid.Clear()
        PictureBox1.Invalidate()

        txt_pic.Clear()
        txt_kifu.Clear()
        txt_kifu2.Clear()
        txt_memo.Clear()

        cell_status = ""
        kifu_status = ""

    End Sub

    ''' <summary>
    ''' Focus is moved to each radio button before its Checked value is set and the control is
    ''' repainted.
    ''' </summary>
    Public Sub mode_out2()

        rd_output_mode.Focus()
        rd_output_mode.Checked = True
        rd_output_mode.Update()
        rd_input_mode.Focus()
        rd_input_mode.Checked = False
        rd_input_mode.Update()

        txt_pic.Clear()
        txt_kifu.Clear()
        txt_kifu2.Clear()
        txt_memo.Clear()

        cell_status = ""
        kifu_status = ""

        file_exe3.Enabled = True

    End Sub

    ''' <summary>
    ''' Starts a fresh run. output_data runs before the board and move lists are reset, and then the
    ''' grid is rebuilt unflipped, output mode is selected and the board is enabled.
    ''' </summary>
    Private Sub exe_Click(sender As Object, e As System.EventArgs) Handles exe.Click

        end_status = False

        output_data()

        PictureBox1.Enabled = True

        rd_input_mode.Checked = False
        rd_output_mode.Checked = True

        upside = True
        Grid = New ReverseGrid(upside)
        Grid.Initialize()
        PictureBox1.Invalidate()

        initialize()
        number_show()

        txt_pic.Clear()
        txt_memo.Clear()

        ck_show.Checked = False
        exe.Focus()
        ck_color_clear.Checked = False
        lbl_now_button.Text = "nothing"
        TrackBar1.Value = 400

    End Sub

    ''' <summary>
    ''' Resets the move lists, display coordinates, board and game flags. Line_data is emptied, so
    ''' it must be filled again before Start splits it.
    ''' </summary>
    Public Sub initialize()

        comb_int()

        For i = 1 To 60
            Cell_x(i) = 0
            cell_y(i) = 0
            O_Order(i) = ""
            For j = 1 To 60
                O_Order2(i, j) = ""
            Next j
        Next i

        ' show_x and show_y are cleared for folda_data_no*folda_no*colum_data entries.
        For i = 1 To folda_data_no * folda_no * colum_data
            show_x(i) = 0
            show_y(i) = 0
        Next i

        Grid.Initialize()
        PictureBox1.Invalidate()

        double_try = False
        multiple_try = False
        Turn = CellStatus.Black
        Number = 0
        passed = False
        end_status = False
        Line_data = ""

        txt_kifu.Clear()
        txt_kifu.Update()

        txt_kifu2.Clear()
        txt_kifu2.Update()

        passed = False
        end_status = False

        Max = 0
        For i = 1 To 60
            Cell_x(i) = 0
            cell_y(i) = 0
            O_Order(i) = ""
        Next i

    End Sub

End Class
