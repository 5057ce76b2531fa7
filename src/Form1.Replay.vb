' Replays stored game records on the board, steps through a loaded record one move at a time, and
' saves positions with their records into a grid of numbered slots shown as buttons. A record is a
' string of two-character moves. Each entry point copies it into O_Order, and analyze turns those
' into 0-based coordinates in Cell_x and cell_y. The replay loops feed these coordinates to
' Grid.Put one by one, advancing the shared Number counter. game_in must run before forward_exe
' and back_exe, because they read the Line_data, Max and coordinate arrays it fills. send_data
' writes the current position and moves into the slot arrays and refreshes them with output_data
' and display_c, and Black_exe_Click picks one stored slot at random and hands it to Start or
' Start_3.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses Line_data into moves and replays them onto the current grid from move Number + 1,
    ''' with the branch chosen by input_mode: 0 and -1, 5, or 1. The first two branches stop once
    ''' Number reaches the value in Comb_till; an empty or non-numeric box gives Val 0, so they stop
    ''' after the first move placed. Mode 1 runs to the end of the record. exe is re-enabled
    ''' whichever branch ran, and also when input_mode matches none of them.
    ''' </summary>
    Private Sub Start_3()
        Dim b1, b2, a3 As Integer
        Dim Number_beg, kifu_beg As Integer

        If input_mode = 0 Or input_mode = -1 Then

            PictureBox1.Enabled = True
            ' Max is the move count. Assigning the Double quotient to an Integer rounds half to
            ' even, so 5 characters give 2.5 and Max 2, while 7 give 3.5 and Max 4, leaving a
            ' one-character last entry.
            Max = Len(Line_data) / 2
            For b1 = 1 To Max
                ' Move b1 is characters 2*b1-1 and 2*b1, so for "f5d6c3" O_Order(1) is "f5" and
                ' O_Order(3) is "c3".
                O_Order(b1) = Mid(Line_data, 1 + (2 * (b1 - 1)), 2)
            Next b1

            ' analyze reads O_Order up to Max, so it must follow the split.
            Call analyze()

            ' move_p = 1 starts the replay with Black; any other value starts with White.
            If move_p = 1 Then
                Turn = CellStatus.Black
            Else
                Turn = CellStatus.White
            End If

            For Number_beg = Number + 1 To Max
                ' Number is incremented before it is used, so replay starts at move Number + 1 and
                ' continues from wherever Number was left, for example from kifu_data_n in
                ' Black_exe, up to the last move of the record.
                Number = Number + 1
                If rd_output_mode.Checked = True Then
                    ' DoEvents lets the board repaint and the form respond between moves. The
                    ' pause is 2000 minus the track bar value in milliseconds, so a value of 400
                    ' waits 1.6 seconds and a higher value replays faster.
                    Application.DoEvents()
                    Threading.Thread.Sleep(2000 - TrackBar1.Value)
                End If
                ' Put's result gates the turn change: if a move is not placed, Number still
                ' advances but the same side plays the next move, and xp_n and yp_n keep the last
                ' placed move.
                If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
                    xp_n = Cell_x(Number)
                    yp_n = cell_y(Number)
                    ChangeTurn()

                    If Number >= Val(Comb_till.Text) Then
                        Exit For
                    End If
                End If
            Next Number_beg
            ' Shown when the loop ends, whether by Comb_till or by running out of moves.
            MsgBox("終了です")

        ElseIf input_mode = 5 Then
            PictureBox1.Enabled = True
            Max = Len(Line_data) / 2
            For b2 = 1 To Max
                O_Order(b2) = Mid(Line_data, 1 + (2 * (b2 - 1)), 2)
            Next b2

            Call analyze()

            If move_p = 1 Then
                Turn = CellStatus.Black
            Else
                Turn = CellStatus.White
            End If

            For kifu_beg = Number + 1 To Max
                Number = Number + 1
                If rd_output_mode.Checked = True Then
                    Application.DoEvents()
                    ' Unlike the first branch, the pause here equals the track bar value, so 400
                    ' waits 0.4 seconds and a higher value replays slower.
                    Threading.Thread.Sleep(TrackBar1.Value)
                End If
                If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
                    xp_n = Cell_x(Number)
                    yp_n = cell_y(Number)
                    ChangeTurn()

                    If Number >= Val(Comb_till.Text) Then
                        Exit For
                    End If
                End If
            Next kifu_beg

            ' In output mode the answer to the Yes/No prompt is kept in rc, then ck_show is
            ' cleared and initialize is called.
            If rd_output_mode.Checked = True Then
                If input_mode = 5 Then
                    rc = MsgBox("処理を続けますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Else
                    MsgBox("終了です")
                End If

                ck_show.Checked = False
                initialize()
            End If

        ElseIf input_mode = 1 Then
            PictureBox1.Enabled = True
            Max = Len(Line_data) / 2
            For a3 = 1 To Max
                O_Order(a3) = Mid(Line_data, 1 + (2 * (a3 - 1)), 2)
            Next a3

            Call analyze()

            If move_p = 1 Then
                Turn = CellStatus.Black
            Else
                Turn = CellStatus.White
            End If

            ' This branch has no Comb_till check, so it replays every remaining move up to Max.
            For Number_beg = Number + 1 To Max
                Number = Number + 1
                If rd_output_mode.Checked = True Then
                    Application.DoEvents()
                    Threading.Thread.Sleep(TrackBar1.Value)
                End If
                If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
                    xp_n = Cell_x(Number)
                    yp_n = cell_y(Number)
                    ChangeTurn()
                End If
            Next Number_beg

            If rd_output_mode.Checked = True Then
                MsgBox("終了です")
            End If
        End If
        exe.Enabled = True
    End Sub

    ''' <summary>
    ''' Converts O_Order(1..Max) into board coordinates through the shared X_Now_P and Y_Now_P,
    ''' which XPoint_Get and YPoint_Get set, so Max and O_Order must be filled first. Because those
    ''' two fields are only overwritten on a match, a move whose letter or digit is not recognised
    ''' inherits the coordinate of the move before it.
    ''' </summary>
    Public Sub analyze()
        Dim a As Integer

        For a = 1 To Max
            Call XPoint_Get(O_Order(a))
            Call YPoint_Get(O_Order(a))
            Cell_x(a) = X_Now_P
            cell_y(a) = Y_Now_P
        Next a
    End Sub

    ''' <summary>
    ''' Sets X_Now_P to the 0-based position of the first character in XStr(1..8): a match at
    ''' XStr(3) gives 2. With no match X_Now_P keeps its previous value; with duplicate entries the
    ''' last match wins.
    ''' </summary>
    Public Sub XPoint_Get(ByVal Str As String)
        Dim i As String
        Dim j As Integer
        i = Mid(Str, 1, 1)
        For j = 1 To 8
            If i = XStr(j) Then
                X_Now_P = j - 1
            End If
        Next j
    End Sub


    ''' <summary>
    ''' Sets Y_Now_P from the second character: Val turns a digit 1 to 8 into 0 to 7, so "d6" gives
    ''' 5. Any other character, including a letter for which Val returns 0, leaves Y_Now_P
    ''' unchanged.
    ''' </summary>
    Public Sub YPoint_Get(ByVal Str As String)
        Dim k As String
        Dim l As Integer
        Dim m As Integer
        k = Mid(Str, 2, 1)
        l = Val(k)
        For m = 1 To 8
            If l = m Then
                Y_Now_P = m - 1
            End If
        Next m
    End Sub


    ''' <summary>
    ''' Switches to step-through input mode before loading, since forward_exe_Click only acts when
    ''' rd_input_mode is checked.
    ''' </summary>
    Private Sub file_exe3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles file_exe3.Click
        rd_input_mode.Checked = True
        Call game_in()
    End Sub

    ''' <summary>
    ''' Resets the board, texts and colour buttons, then loads the record typed in txt_kifu2 into
    ''' Line_data, O_Order and the coordinate arrays. Setting Number to 0 and Turn to Black leaves
    ''' it ready for forward_exe_Click and back_exe_Click to step from the first move.
    ''' </summary>
    Public Sub game_in()
        Dim q As Integer

        rd_b.Checked = True
        ck_mode.Checked = True
        Grid.Clear()
        PictureBox1.Invalidate()
        txt_pic.Clear()
        txt_kifu.Clear()
        txt_memo.Clear()
        cell_status = ""
        kifu_status = ""
        rd_black.Checked = False
        rd_white.Checked = False
        rd_c_black.Checked = False
        rd_c_white.Checked = False

        ' Line_data keeps the full record. The stepping handlers later shorten txt_kifu2 but read
        ' moves from Line_data, so the moves past the current one stay available.
        Line_data = txt_kifu2.Text
        Grid.Initialize()
        PictureBox1.Invalidate()

        PictureBox1.Enabled = True
        Max = Len(Line_data) / 2
        For q = 1 To Max
            O_Order(q) = Mid(Line_data, 1 + (2 * (q - 1)), 2)
        Next q

        Call analyze()
        Turn = CellStatus.Black
        Number = 0

    End Sub

    ''' <summary>
    ''' Reloads the record from txt_kifu2 like game_in but keeps the board, the colour buttons and
    ''' Number as they are, so the moves can be parsed again without resetting the position.
    ''' </summary>
    Public Sub game_in2()
        Dim q As Integer

        ck_mode.Checked = True
        txt_pic.Clear()
        txt_kifu.Clear()
        txt_memo.Clear()
        cell_status = ""
        kifu_status = ""
        ' gridはinitializeしない
        Line_data = txt_kifu2.Text

        PictureBox1.Enabled = True
        Max = Len(Line_data) / 2
        For q = 1 To Max
            O_Order(q) = Mid(Line_data, 1 + (2 * (q - 1)), 2)
        Next q

        Call analyze()
        Turn = CellStatus.Black
    End Sub

    ''' <summary>
    ''' Plays the next move of the loaded record and shows the record up to that move. The guard
    ''' keeps Number between 0 and Max - 1 before the increment, so the last step reaches move Max
    ''' and further clicks do nothing.
    ''' </summary>
    Private Sub forward_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles forward_exe.Click
        Dim c_str As String

        If rd_input_mode.Checked = True And Number >= 0 And Number < Max Then
            Number = Number + 1
            ' thisCell_s holds the target cell's content from before the move is placed.
            thisCell_s = Grid.Cells(Cell_x(Number), cell_y(Number))
            If Grid.Put(Turn, Cell_x(Number), cell_y(Number), upside) Then
                xp_n = Cell_x(Number)
                yp_n = cell_y(Number)
                ChangeTurn()
            End If

            c_str = Line_data
            ' Each move is two characters, so after move 3 the first 6 characters of Line_data are
            ' shown.
            c_str = Mid(c_str, 1, Number * 2)
            txt_kifu2.Text = c_str
            txt_kifu2.Update()

            ' The side shown assumes strict alternation: after an even number of moves Black is
            ' marked. Passes are not taken into account. It is set after txt_kifu2, whose
            ' TextChanged marks Black.
            If Number / 2 = Int(Number / 2) Then
                rd_black.Checked = True
                rd_black.Update()
            Else
                rd_white.Checked = True
                rd_white.Update()
            End If

            ' pic_start then runs output_s, reloads the grid from cell_status and hands the turn
            ' to PlayerColor.
            Call pic_start()
        End If

    End Sub

    ''' <summary>
    ''' Derives a move count from txt_pic and rebuilds the position from that many moves of the
    ''' loaded record. pic_start runs first so that txt_pic and the grid reflect the current board,
    ''' and it runs again at the end to write out the new position.
    ''' </summary>
    Public Sub insert()
        Dim c_str As String
        Dim i, j, k As Integer
        Dim q As Integer

        Call pic_start()

        j = txt_pic.Text.Length
        ' The count is the length of txt_pic without "-" characters minus 6: with 20 such
        ' characters, Number becomes 14.
        i = (txt_pic.Text.Replace("-", "")).Length
        k = i - 6
        txt_pic.Update()
        Number = k
        Turn = CellStatus.Black
        If Number / 2 = Int(Number / 2) Then
            rd_black.Checked = True
            rd_black.Update()
        Else
            rd_white.Checked = True
            rd_c_white.Update()
        End If

        ' The moves are put, starting with Black, onto the grid as pic_start left it after
        ' Grid.Initialize(cell_status), not onto a freshly initialised one.
        For q = 1 To Number
            thisCell_s = Grid.Cells(Cell_x(q), cell_y(q))
            If Grid.Put(Turn, Cell_x(q), cell_y(q), upside) Then
                xp_n = Cell_x(q)
                yp_n = cell_y(q)
                ChangeTurn()
            End If
        Next q

        ' txt_kifu2 is cut to the same k moves, two characters each.
        c_str = Mid(txt_kifu2.Text, 1, 2 * k)
        txt_kifu2.Text = c_str
        txt_kifu2.Update()

        Call pic_start()
    End Sub

    ''' <summary>
    ''' Steps back one move by rebuilding: the board is reset and moves 1 to Number - 1 are replayed
    ''' from Black, so going back from move 5 replays 4 moves. Unlike forward_exe_Click it does not
    ''' check rd_input_mode, only that a move has been played.
    ''' </summary>
    Private Sub back_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles back_exe.Click
        Dim c_str As String
        Dim q As Integer

        If Number > 0 Then
            Number = Number - 1
            Grid.Initialize()
            PictureBox1.Invalidate()
            ' The replay starts with Black whatever move_p says, matching game_in.
            Turn = CellStatus.Black

            For q = 1 To Number
                thisCell_s = Grid.Cells(Cell_x(q), cell_y(q))
                If Grid.Put(Turn, Cell_x(q), cell_y(q), upside) Then
                    xp_n = Cell_x(q)
                    yp_n = cell_y(q)
                    ChangeTurn()
                End If
            Next q
            c_str = Line_data
            c_str = Mid(c_str, 1, Number * 2)
            txt_kifu2.Text = c_str
            txt_kifu2.Update()
            If Number / 2 = Int(Number / 2) Then
                rd_black.Checked = True
                rd_black.Update()
            Else
                rd_white.Checked = True
                rd_c_white.Update()
            End If
            Call pic_start()
        End If

    End Sub

    ''' <summary>
    ''' Focuses and selects the whole record in txt_kifu2, ready to be copied or overwritten.
    ''' </summary>
    Private Sub SelectRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectRecord.Click
        txt_kifu2.Focus()
        txt_kifu2.SelectAll()
    End Sub

    ''' <summary>
    ''' Computes move_c as the sum of the two Grid values for Black and White minus 4 (for 10 and 7
    ''' it is 13). It then runs output_s and reloads the grid from cell_status, so the board shows
    ''' what cell_status holds after output_s. It ends with ck_mode cleared, mode set to 0 and the
    ''' turn given to PlayerColor, discarding whatever Turn held before.
    ''' </summary>
    Public Sub pic_start()

        move_c = Grid(CellStatus.Black) + Grid(CellStatus.White) - 4
        If lbl_nm.Text <> "0" Then
            txt_kifu.Clear()
        End If
        Call output_s()
        Grid.Initialize(cell_status)
        PictureBox1.Invalidate()

        Call number_show()
        ck_mode.Checked = False
        ck_mode.Update()
        mode = 0
        PictureBox1.Enabled = True
        Turn = PlayerColor

    End Sub


    ''' <summary>
    ''' Stores the current position in a slot and writes the data out again. It then puts the form
    ''' into replay mode with a fresh upright grid, an empty txt_pic and the track bar at 400.
    ''' </summary>
    Private Sub send_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles send_exe.Click
        Call send_data()
        end_status = False  '再解析で設定された状態をもどす
        Call output_data()
        PictureBox1.Enabled = True
        rd_input_mode.Checked = False
        rd_output_mode.Checked = True
        upside = True
        Grid = New ReverseGrid(upside)
        Grid.Initialize()
        PictureBox1.Invalidate()
        Call number_show()
        txt_pic.Clear()
        ck_show.Checked = False
        exe.Focus()
        ck_color_clear.Checked = False
        lbl_now_button.Text = "nothing"
        TrackBar1.Value = 400
    End Sub

    ''' <summary>
    ''' Chooses a slot (folder x1, column x2) and stores in it the position from txt_pic, its two
    ''' colours, the memo and the record. A missing colour or no free slot jumps to 1100, which
    ''' shows the abort message. An empty txt_kifu shows its own message and then falls through to
    ''' the same abort message. A successful save ends with output_data, input_data and display_c,
    ''' so the file and the slot buttons show the new entry.
    ''' </summary>
    Public Sub send_data()
        Dim str2 As String
        Dim q1, q2 As Integer
        Dim le As Integer
        Dim x1, x2 As Integer

        If txt_kifu.Text = "" Then
            MsgBox("記録したい棋譜は、Initial Move に入れてください")
        Else
            ' In mode 3 the target slot comes from brock_out, through brock_end1 and brock_end2,
            ' into selected_x and selected_y.
            If input_mode = 3 Then
                insert1 = 1
                insert2 = 1
                Call brock_out()
                selected_x = brock_end1
                selected_y = brock_end2
            End If
            Call input_data()
            If input_mode = 1 Then
                Call pic_start()
            End If

            ' Max is now the number of moves in txt_kifu, two characters each.
            Max = Len(txt_kifu.Text) / 2
            Call number_show()

            q1 = 0
            ' The automatic search runs when both combo boxes are at index 0 or the chosen slot
            ' already holds a position; otherwise the combo boxes name the slot.
            If (Comb_1.SelectedIndex = 0 And Comb_2.SelectedIndex = 0) Or halfway_pic_data(Comb_1.SelectedIndex, Comb_2.SelectedIndex) <> "" Then
                If rd_c_black.Checked Then
                    q1 = 1
                ElseIf rd_c_white.Checked Then
                    q1 = 2
                Else
                    MsgBox("自分の色が設定されていません")
                    GoTo 1100
                End If

                ' move_c becomes lbl_nm's number minus the moves in txt_kifu.
                move_c = Val(lbl_nm.Text) - Max
                If input_mode = 2 Then
                    x1 = selected_x
                    ' In mode 2 the new entry goes one column after the selected slot in the same
                    ' folder.
                    x2 = selected_y + 1
                ElseIf q1 = 1 Then
                    ' Black positions go only into odd folders 1, 3, 5 and so on, and White
                    ' positions into even ones. Within a folder, columns 1 to colum_data - 1 are
                    ' searched; display_c shows the last column as the "_sum" entry. A slot counts
                    ' as free when its position text is 0 or 1 character long, and the first free
                    ' slot found is taken.
                    For q2 = 1 To folda_data_no * folda_no - 1 Step 2
                        For le = 1 To colum_data - 1
                            If (Len(halfway_pic_data(q2, le))) = 1 Or Len(halfway_pic_data(q2, le)) = 0 Then
                                x1 = q2
                                x2 = le
                                GoTo 1000
                            End If
                        Next le
                    Next q2
                ElseIf q1 = 2 Then
                    For q2 = 2 To folda_data_no * folda_no Step 2
                        For le = 1 To colum_data - 1
                            If (Len(halfway_pic_data(q2, le))) = 1 Or Len(halfway_pic_data(q2, le)) = 0 Then
                                x1 = q2
                                x2 = le
                                GoTo 1000
                            End If
                        Next le
                    Next q2
                End If
            Else
                ' A folder with no column chosen takes its first free column; with both chosen,
                ' that slot is used as it is, replacing what it holds.
                If Comb_1.SelectedIndex <> 0 And Comb_2.SelectedIndex = 0 Then
                    q2 = Comb_1.SelectedIndex  ' 上記からx1のフォルダーに進む
                    For le = 1 To colum_data - 1
                        If (Len(halfway_pic_data(q2, le))) = 1 Or Len(halfway_pic_data(q2, le)) = 0 Then
                            x1 = q2
                            x2 = le
                            GoTo 1000
                        End If
                    Next le
                Else
                    x1 = Comb_1.SelectedIndex
                    x2 = Comb_2.SelectedIndex
                End If
            End If
            ' No free slot was found: nothing is stored.
            If x1 = 0 Then GoTo 1100
1000:
            str2 = txt_pic.Text

            If input_mode = 3 Or input_mode = 1 Then
                ' Positions 1 to 64 of txt_pic are kept and two marks are added: position 65 is
                ' the colour that moves first and position 66 is the player's colour, "*" for
                ' Black and "O" for White. A 64-character board plus "*O" thus means Black moves
                ' first and the player is White, and initial_c and player_c get 1 or 2 to match.
                str2 = Mid(txt_pic.Text, 1, 64)

                If rd_black.Checked Then
                    str2 = str2 & "*"
                    initial_c(x1, x2) = 1
                ElseIf rd_white.Checked Then
                    str2 = str2 & "O"
                    initial_c(x1, x2) = 2
                Else
                    MsgBox("設定場面の初手の色が設定されていません")
                    GoTo 1100
                End If

                If rd_c_black.Checked Then
                    str2 = str2 & "*"
                    player_c(x1, x2) = 1
                ElseIf rd_c_white.Checked Then
                    str2 = str2 & "O"
                    player_c(x1, x2) = 2
                Else
                    MsgBox("自分の色が設定されていません")
                    GoTo 1100
                End If

                txt_pic.Text = str2
                txt_pic.Update()


            ElseIf input_mode = 2 Then
                ' Mode 2 reuses a stored position, so the two colours are read back from
                ' characters 65 and 66, as written by the branch above.
                If Mid(str2, 65, 1) = "*" Then
                    initial_c(x1, x2) = 1
                ElseIf Mid(str2, 65, 1) = "O" Then
                    initial_c(x1, x2) = 2
                Else
                    MsgBox("設定場面の初手の色が設定されていません")
                    GoTo 1100
                End If

                If Mid(str2, 66, 1) = "*" Then
                    player_c(x1, x2) = 1
                ElseIf Mid(str2, 66, 1) = "O" Then
                    player_c(x1, x2) = 2
                Else
                    MsgBox("自分の色が設定されていません")
                    GoTo 1100
                End If

            End If
            ' Newlines are stripped so the memo stays on one line, and commas are made full-width
            ' so it stays one field of the file. An empty memo is stored as "dummy", so a saved
            ' slot never has an empty memo.
            txt_memo.Text = txt_memo.Text.Replace(System.Environment.NewLine, "").Replace(",", "，")
            If txt_memo.Text.Length = 0 Then
                memo(x1, x2) = "dummy"
            Else
                memo(x1, x2) = txt_memo.Text
            End If
            ' The position and the moves are each cut to 128 characters, while rec keeps the whole
            ' joined record.
            halfway_pic_data(x1, x2) = Mid(txt_pic.Text, 1, 128)
            str2 = txt_kifu.Text.Replace(System.Environment.NewLine, "")
            kifu_data(x1, x2) = Mid(str2, 1, 128)
            str2 = txt_kifu2.Text + txt_kifu.Text  '初期棋譜と追加棋譜をつなげる
            ' The "*" mark makes display_c tick this slot's check box.
            ck(x1, x2) = "*"
            rec(x1, x2) = str2
            TextBox1.Text = rec(x1, x2)
            TextBox1.SelectAll()
            Call output_data()

            ' The slot is named by al_c(x1) followed by the column number, the same form display_c
            ' uses for control names.
            MsgBox(al_c(x1) & x2 & "に送りました")

            Call input_data()
            Grid.Initialize()
            Call display_c()
            Exit Sub
        End If
1100:
        MsgBox("処理を中止します")
    End Sub

    ''' <summary>
    ''' Refreshes the slot controls from the slot arrays, finding each control by name in the
    ''' collection that CreateControlCollection returns. The arrays are indexed (folder, column),
    ''' while the loops here use x2 for the folder and x1 for the column. Every slot scans all
    ''' controls twice.
    ''' </summary>
    Public Sub display_c()
        Dim ctl As Control
        Dim x1, x2 As Integer
        Dim str2 As String
        Dim cb As CheckBox
        Dim hs As Hashtable

        hs = CreateControlCollection(Me)

        Black_exe.Text = "Black(" & black_c & ")"
        White_exe.Text = "White(" & white_c & ")"
        Abst_exe.Text = "Abst(" & Abst_c & ")"

        For x2 = 1 To folda_data_no * folda_no
            For x1 = 1 To colum_data
                If x1 < colum_data Then
                    ' Str puts a leading space before a positive number, and Mid(..., 2) drops it:
                    ' column 7 gives al_c(x2) & "7". The last column is named with "_sum".
                    str2 = al_c(x2) & Mid(Str(x1), 2)
                Else
                    str2 = al_c(x2) & "_sum"
                End If
                For Each ctl In hs.Values
                    If ctl.Name = str2 Then
                        ctl.Text = memo(x2, x1) & "(" & kifu_count(x2, x1) & ")"
                        ' The background reflects mistake_num: 0 is white, 1-2 sky blue, 3-4
                        ' chartreuse, 5-6 yellow, and 7 or more red. A negative count matches no
                        ' case, so the shared FrontBrush keeps the colour from the previous slot.
                        If mistake_num(x2, x1) = 0 Then
                            FrontBrush.Color = Color.White
                        ElseIf mistake_num(x2, x1) = 1 Or mistake_num(x2, x1) = 2 Then
                            FrontBrush.Color = Color.SkyBlue
                        ElseIf mistake_num(x2, x1) = 3 Or mistake_num(x2, x1) = 4 Then
                            FrontBrush.Color = Color.Chartreuse
                        ElseIf mistake_num(x2, x1) = 5 Or mistake_num(x2, x1) = 6 Then
                            FrontBrush.Color = Color.Yellow
                        ElseIf mistake_num(x2, x1) >= 7 Then
                            FrontBrush.Color = Color.Red
                        End If
                        ctl.BackColor = FrontBrush.Color
                        ctl.Update()
                    End If
                Next ctl
                ' The slot's check box is named "ckb" plus the slot name; it is ticked for "*",
                ' cleared for "", and left alone for any other value.
                For Each ctl In hs.Values
                    If TypeName(ctl) = "CheckBox" Then
                        cb = ctl
                        If cb.Name = "ckb" & str2 Then
                            If ck(x2, x1) = "*" Then
                                cb.Checked = True
                            ElseIf ck(x2, x1) = "" Then
                                cb.Checked = False
                            End If
                            cb.Update()
                        End If
                    End If
                Next ctl
            Next x1
        Next x2

        ' Each folder label, named "lbl_" plus al_c, gets its lbl_name text and a small grey
        ' style.
        For x2 = 1 To folda_data_no * folda_no

            str2 = "lbl_" & al_c(x2)
            For Each ctl In hs.Values
                If ctl.Name = str2 Then
                    ctl.Text = lbl_name(x2)
                    ctl.BackColor = Color.DarkGray
                    ctl.Font = New Font("Arial", 7)
                    ctl.AutoSize = True
                    ctl.Update()
                End If
            Next ctl
        Next x2

    End Sub

    ''' <summary>
    ''' Picks one stored position at random from the slots whose player colour is 1 and whose
    ''' position text is not empty, counts the pick, and starts it. With ck_show clear, play begins
    ''' through Start. With ck_show set, the record is replayed by Start_3 from the slot's
    ''' kifu_data_n.
    ''' </summary>
    Private Sub Black_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Black_exe.Click
        Dim tmp As Integer
        Dim x1, x2 As Integer
        Dim max_c, max_num As Integer


        PictureBox1.Enabled = True
        rd_input_mode.Checked = False
        rd_output_mode.Checked = True
        upside = True
        Grid = New ReverseGrid(upside)
        initialize()

        Call input_data()
        max_c = 0
        For x1 = 1 To folda_data_no * folda_no
            ' Only columns 1 to 25 are scanned, whatever colum_data is.
            For x2 = 1 To 25
                If player_c(x1, x2) = 1 Then
                    If halfway_pic_data(x1, x2) <> "" Then
                        max_c = max_c + 1
                        show_x(max_c) = x1
                        show_y(max_c) = x2
                    End If
                End If
            Next x2
        Next x1

        Randomize()
        ' Rnd returns at least 0 and less than 1, so max_num runs from 1 to max_c: with 4
        ' candidates and Rnd 0.6, Int(3.4) gives 3. With no candidates max_num is 1, and the slot
        ' comes from show_x(1) and show_y(1), which this scan did not fill.
        max_num = Int(max_c * Rnd() + 1)
        selected_x = show_x(max_num)
        selected_y = show_y(max_num)

        ' The count appears in brackets on the button, as display_c also shows it.
        kifu_count(selected_x, selected_y) += 1

        Call initialize()
        Dim sn As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        sn.Text = memo(selected_x, selected_y) & "(" & kifu_count(selected_x, selected_y) & ")"

        pic_data = halfway_pic_data(selected_x, selected_y)
        If pic_data = "" Then
            Grid.Initialize()
            PictureBox1.Invalidate()
        Else
            Grid.Initialize(pic_data, upside)
            PictureBox1.Invalidate()
            ' Line_data gets the joined record that send_data stored in rec.
            Line_data = rec(selected_x, selected_y)

            If Mid(Line_data, 1, 2) = "f5" Then
                kifu_s = True '白番の場合の例外処理
            Else
                kifu_s = False
            End If

            error_num = 0


            Max = Len(Line_data) / 2
            For tmp = 1 To Max
                O_Order(tmp) = Mid(Line_data, 1 + (2 * (tmp - 1)), 2)
            Next tmp
            ' With ck_color_clear set, the slot's mistake count is reset, written out and read
            ' back, and the buttons are redrawn before play.
            If ck_color_clear.Checked Then
                mistake_num(selected_x, selected_y) = 0
                Call output_data()
                Call input_data()
                Call display_c()
            End If

            Call analyze()

            Number = kifu_data_n(selected_x, selected_y)

            ' With ck_show set, move_p follows the colour that moves first in the stored position;
            ' with it clear, move_p follows the player's colour. Only the matching label is
            ' updated.
            initial_color = initial_c(selected_x, selected_y)
            If initial_color = 1 Then
                If ck_show.Checked Then
                    move_p = 1
                    lbl_intc.Text = "Black"
                End If
            Else
                If ck_show.Checked Then
                    move_p = 2
                    lbl_intc.Text = "White"
                End If
            End If
            PlayerColor = player_c(selected_x, selected_y)
            If PlayerColor = CellStatus.Black Then
                If ck_show.Checked = False Then
                    move_p = 1
                    lbl_c.Text = "Black"
                End If
            Else
                If ck_show.Checked = False Then
                    move_p = 2
                    lbl_c.Text = "White"
                End If
            End If

            If ck_show.Checked = False Then
                '空白にして開始
                Call Start()
            Else

                ' Here the position is reloaded without the upside argument before the replay.
                Grid.Initialize(pic_data)
                PictureBox1.Invalidate()
                Call number_show()
                Call Start_3()
            End If
        End If

    End Sub


End Class
