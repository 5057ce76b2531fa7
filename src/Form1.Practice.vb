' Event handlers for the practice side of the form: they choose stored board positions, load them
' into a ReverseGrid shown in PictureBox1, and hand off to Start or Start_3. Position records sit
' in shared two-index arrays addressed by group (sc) and row (sr), such as halfway_pic_data,
' kifu_data, player_c and mistake_num; input_data must run before they are read. After mistake
' counts change, output_data, input_data and display_c run in that order so the reloaded data and
' display match what was written. The input_mode value decides which text box and radio-button
' handlers rewrite txt_pic.
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks one qualifying position at random, loads its picture and move record, and starts play
    ''' from it.
    ''' </summary>
    Private Sub White_exe_Click(sender As System.Object, e As System.EventArgs) Handles White_exe.Click
        '全体回答モード

        PictureBox1.Enabled = True

        ' Switching to output mode here comes before initialize and input_data, so the record
        ' arrays are reloaded before the scan.
        rd_input_mode.Checked = False
        rd_output_mode.Checked = True


        initialize()
        input_data()

        '局面が出題条件に合うものをカウントする
        '合うものがあった場合は，その座標を保存し，合うものがなかった場合は，それを代入する。


        Dim sc As Integer
        '現在のX座標を代入する箱
        Dim sr As Integer
        '現在のY座標を代入する箱

        If ck_auto_reverse.Checked = True Then upside = False


        ' The grid is rebuilt with the current upside. When ck_auto_reverse is checked, upside has
        ' just been forced to False, so every quiz then starts with that orientation.
        Grid = New ReverseGrid(upside)
        '格子を表示

        Dim cnt As Integer
        '出題条件に合うものをカウントする箱
        Dim cc As Integer
        '選択した座標を代入する箱

        cnt = 0

        ' Only positions whose player colour is 2 and which have a stored picture are candidates.
        ' The loops run over every group and its rows 1 to 25.
        For sc = 1 To folda_data_no * folda_no
            ' Only rows 1 to 25 are scanned here, while Color_clear_exe_Click clears up to
            ' colum_data rows.
            For sr = 1 To 25
                If player_c(sc, sr) = 2 Then
                    If halfway_pic_data(sc, sr) = "" Then
                    Else
                        ' show_x and show_y act as a 1-based list of candidates, and cnt is its
                        ' length.
                        cnt = cnt + 1
                        show_x(cnt) = sc
                        show_y(cnt) = sr
                    End If
                End If
            Next
        Next
        'カウントを終了
        '選択した座標を代入

        Randomize()
        ' Rnd() lies in [0,1), so cc runs from 1 to cnt. With cnt = 3 and Rnd = 0.7, 2.1 + 1 = 3.1
        ' gives 3. With no candidates, cc is still 1 and show_x(1) is read as it stands.
        cc = Int((cnt * Rnd()) + 1)
        '選択した排を出題する

        selected_x = show_x(cc)
        selected_y = show_y(cc)


        initialize()

        ' kifu_count counts how often this record has been set. The button then reads like
        ' "memo(3)", the record's memo followed by that count.
        kifu_count(selected_x, selected_y) += 1

        CType(sender, System.Windows.Forms.Button).Text = memo(selected_x, selected_y) & "(" & kifu_count(selected_x, selected_y) & ")"
        pic_data = halfway_pic_data(selected_x, selected_y)

        If pic_data = "" Then

            ' With no stored picture the board is reset to its default, and no record is parsed or
            ' started.
            Grid.Initialize()

            PictureBox1.Invalidate()
        Else

            Grid.Initialize(pic_data, upside)
            PictureBox1.Invalidate()

            Line_data = kifu_data(selected_x, selected_y)
            ' kifu_s notes whether the move record begins with the move "f5".
            If Mid(Line_data, 1, 2) = "f5" Then
                kifu_s = True
            Else
                kifu_s = False
            End If
            error_num = 0
            ' Each move takes two characters, so "f5d6c3" gives Max = 3, and the loop below fills
            ' O_Order(1..3) with "f5", "d6" and "c3".
            Max = Len(Line_data) / 2
            'Maxは着手の数
            'Orderを作る
            Dim i As Integer
            For i = 1 To Max
                O_Order(i) = Mid(Line_data, 1 + 2 * (i - 1), 2)
            Next i

            ' Only this record's mistake count is reset. It is written and read back before
            ' analyze runs, so display_c shows the cleared value.
            If ck_color_clear.Checked = True Then

                mistake_num(selected_x, selected_y) = 0
                output_data()
                input_data()
                display_c()

            End If

            analyze()

            Number = 0

            ' With ck_show checked, move_p follows initial_c. An initial colour of 1 means Black,
            ' and any other value means White.
            initial_color = initial_c(selected_x, selected_y)
            If initial_color = 1 Then
                If ck_show.Checked = True Then
                    move_p = 1
                    lbl_intc.Text = "Black"
                End If
            Else
                If ck_show.Checked = True Then
                    move_p = 2
                    lbl_intc.Text = "White"
                End If
            End If

            ' With ck_show unchecked, move_p and lbl_c follow the record's player colour instead.
            PlayerColor = player_c(selected_x, selected_y)

            If PlayerColor = R_show.CellStatus.Black Then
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
            ' With ck_show unchecked, Start runs on the position as it is. With it checked, the
            ' picture is reloaded through Initialize and the disc counts are refreshed before
            ' Start_3.
            If ck_show.Checked = False Then
                Start()
            Else
                Grid.Initialize(pic_data)
                PictureBox1.Invalidate()
                ' The disc counts are refreshed before Start_3, so the labels match the reloaded
                ' picture.
                number_show()
                Start_3()
            End If
        End If
        '回答モードを終了
    End Sub


    ''' <summary>
    ''' Any toggle of ck_show resets the form through initialize, including toggles made from code
    ''' in other handlers.
    ''' </summary>
    Private Sub ck_show_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ck_show.CheckedChanged

        initialize()

    End Sub

    Private Sub ck_diagram_change_CheckedChanged(sender As System.Object, e As System.EventArgs)
        output_data()
    End Sub


    ''' <summary>
    ''' Resets every stored mistake count, saves the result, then reloads it and redraws the counts.
    ''' </summary>
    Private Sub Color_clear_exe_Click(sender As System.Object, e As System.EventArgs) Handles Color_clear_exe.Click
        Dim sc As Integer
        Dim sr As Integer
        ' The records are loaded before clearing, so output_data writes the current data with
        ' zeroed counts.
        input_data()
        rd_output_mode.Checked = True
        rd_input_mode.Checked = False
        ' This clears all colum_data rows of every group, not only the rows 1 to 25 that the
        ' other loops walk.
        For sc = 1 To folda_data_no * folda_no
            For sr = 1 To colum_data
                mistake_num(sc, sr) = 0
            Next sr
        Next sc

        output_data()
        input_data()
        display_c()
    End Sub

    ''' <summary>
    ''' Shows the black count, the white count, and their sum minus 4. With 10 black and 6 white,
    ''' lbl_nm reads 12.
    ''' </summary>
    Public Sub number_show()

        lbl_b_num.Text = Grid.Number(CellStatus.Black)
        lbl_w_num.Text = Grid.Number(CellStatus.White)
        lbl_nm.Text = Grid.Number(CellStatus.Black) + Grid.Number(CellStatus.White) - 4
        ' Update repaints each label at once, so the numbers are visible while long-running code
        ' such as Start_3 keeps going.
        lbl_b_num.Update()
        lbl_w_num.Update()
        lbl_nm.Update()
        '局面を表示

    End Sub

    ''' <summary>
    ''' Acts only in input mode. It redraws the board from the first 64 characters of
    ''' cell_status_out and resets move entry.
    ''' </summary>
    Private Sub reshow_pic_Click(sender As System.Object, e As System.EventArgs) Handles reshow_pic.Click
        If rd_input_mode.Checked = True Then
            cell_status = Mid(cell_status_out, 1, 64)
            Grid.Initialize(cell_status)
            kifu_status = ""
            If txt_pic.Text = "" Then
                ' When txt_pic is empty and output_s returns False, the handler stops after the
                ' board reload and before txt_kifu is cleared or the mode is reset.
                If output_s() = False Then
                    MsgBox("中断します")
                    Exit Sub
                End If
            End If
            txt_kifu.Clear()
            PictureBox1.Invalidate()
            ck_mode.Checked = False
            ck_mode.Update()
            mode = 0
            PictureBox1.Invalidate()
            number_show()
            ' The side to move is set back to the stored player colour.
            Turn = PlayerColor
        End If
    End Sub


    Private Sub txt_kifu2_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_kifu2.TextChanged
        ' Edits made while input_mode is 0, -1 or 2 are ignored. Any other mode switches the form
        ' into fresh input.
        If input_mode = 0 Or input_mode = -1 Or input_mode = 2 Then
        Else
            lbl_now_button.Text = "nothing"
            txt_kifu2.SelectionStart = 0
            txt_kifu2.Focus()
            txt_kifu2.ScrollToCaret()

            rd_input_mode.Checked = True
            rd_output_mode.Checked = False

            txt_memo.Clear()

            txt_pic.Clear()
            txt_kifu.Clear()

            ' input_mode is still the previous value while these radio changes fire their
            ' handlers. It is set to 4 only afterwards.
            rd_black.Checked = True
            rd_c_black.Checked = False
            rd_c_white.Checked = False
            '黒を選択する
            input_mode = 4

        End If
    End Sub

    ''' <summary>
    ''' Replays, one after another, every record that has a move record and a "*" in ck, until
    ''' Start_3 returns No.
    ''' </summary>
    Private Sub Abst_exe_Click(sender As System.Object, e As System.EventArgs) Handles Abst_exe.Click

        ' Setting input_mode to 5 first makes txt_kifu2 edits during the walk take the reset path.
        input_mode = 5

        Dim end_code As Boolean
        end_code = False
        Dim sc As Integer
        Dim sr As Integer
        initialize()
        input_data()
        rd_input_mode.Checked = False
        rd_output_mode.Checked = True
        ' This walks every record marked "*" in ck, group by group, over the same rows 1 to 25.
        For sc = 1 To folda_data_no * folda_no
            For sr = 1 To 25
                If kifu_data(sc, sr) = "" Then
                Else
                    If ck(sc, sr) = "*" Then
                        initialize()
                        selected_x = sc
                        selected_y = sr
                        ' The label joins al_c(sc) with the row number. The button shows the run
                        ' counter before it is incremented at the end.
                        lbl_now_button.Text = al_c(sc) & sr
                        CType(sender, System.Windows.Forms.Button).Text = "Abst(" & Abst_c & ")"
                        pic_data = halfway_pic_data(selected_x, selected_y)

                        If pic_data = "" Then

                            Grid.Initialize()

                            PictureBox1.Invalidate()
                        Else
                            ' The move order comes from rec, not kifu_data. Number resumes at
                            ' kifu_data_n rather than 0.
                            Line_data = rec(selected_x, selected_y)
                            If Mid(Line_data, 1, 2) = "f5" Then
                                kifu_s = True
                            Else
                                kifu_s = False
                            End If
                            error_num = 0
                            Max = Len(Line_data) / 2
                            'Maxは着手の数
                            'Orderを作る
                            Dim i As Integer
                            For i = 1 To Max
                                O_Order(i) = Mid(Line_data, 1 + 2 * (i - 1), 2)
                            Next i
                            analyze()
                            Number = 0
                            Number = kifu_data_n(selected_x, selected_y)
                            initial_color = initial_c(selected_x, selected_y)
                            If initial_color = 1 Then
                                move_p = 1
                                lbl_intc.Text = "Black"
                            Else
                                move_p = 2
                                lbl_intc.Text = "White"
                            End If
                            lbl_intc.Update()
                            ck_auto_reverse.Update()

                            PlayerColor = player_c(selected_x, selected_y)

                            ' A black player always gets upside True. Otherwise upside becomes
                            ' False only when auto-reverse is checked, and keeps its last value if
                            ' not.
                            If PlayerColor = R_show.CellStatus.Black Then
                                lbl_c.Text = "Black"
                                upside = True
                                Grid = New ReverseGrid(upside)
                            Else
                                If ck_auto_reverse.Checked = True Then upside = False
                                Grid = New ReverseGrid(upside)
                                lbl_c.Text = "White"
                            End If
                            lbl_c.Update()
                            PlayerColor = player_c(selected_x, selected_y)
                            Grid.Initialize(pic_data)
                            PictureBox1.Invalidate()
                            number_show()
                            Start_3()
                            ' When Start_3 leaves rc at No, the whole walk stops. end_code carries
                            ' that stop out of the outer loop.
                            If rc = MsgBoxResult.No Then
                                end_code = True
                                Exit For
                            End If
                            ' Clearing the entries just used stops moves of a longer record from
                            ' remaining in O_Order when a shorter one is parsed next.
                            For i = 1 To Max
                                O_Order(i) = ""
                            Next i
                        End If
                    End If
                End If
            Next sr
            If end_code = True Then
                Exit For
            End If
        Next sc
        MsgBox("Abstを終了します")
        ' The counter and the saved data are updated both after a full walk and after a stop on
        ' No.
        Abst_c = Abst_c + 1
        output_data()
        input_data()
        display_c()
        lbl_now_button.Text = "nothing"
    End Sub

    ''' <summary>
    ''' When the move-count label reads 0, or input_mode is 0, an edit of txt_kifu starts a new
    ''' input session on an empty board.
    ''' </summary>
    Private Sub txt_kifu_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_kifu.TextChanged

        lbl_nm.Update()

        ' lbl_nm.Text is a string here, so it is converted for the comparison with 0.
        If lbl_nm.Text = 0 Or input_mode = 0 Then

            input_mode = 1
            Grid.Initialize()

            PictureBox1.Invalidate()

            rd_black.Checked = True
            ' Unchecking ck_show fires its handler, which calls initialize, if it was checked.
            ck_show.Checked = False
            exe.Focus()
            ck_color_clear.Checked = False
            lbl_now_button.Text = "nothing"
            txt_kifu.SelectionStart = 0
            txt_kifu.Focus()
            txt_kifu.ScrollToCaret()

            If rd_input_mode.Checked = False Then
                rd_input_mode.Checked = True
                rd_output_mode.Checked = False
            Else
            End If

            number_show()

        End If

    End Sub


    Private Sub rd_black_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rd_black.CheckedChanged

        '黒を選択する

        If input_mode = 2 Or input_mode = 3 Then
            Dim mojiretu As String
            mojiretu = txt_pic.Text.Replace(Environment.NewLine, "")
            If mojiretu.Length = 0 Then
            Else
                Dim mojiretu2 As String
                mojiretu2 = ""
                If Mid(mojiretu, 65, 1) = "*" Then
                Else
                    mojiretu2 = Mid(mojiretu, 1, 64)
                    mojiretu2 = mojiretu2 + "*"
                    mojiretu2 = mojiretu2 + Mid(mojiretu, 66, 1)
                    txt_pic.Text = mojiretu2
                    txt_pic.Update()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same as rd_black_CheckedChanged, except that "O" is placed at character 65.
    ''' </summary>
    Private Sub rd_white_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rd_white.CheckedChanged

        '白を選択する

        If input_mode = 2 Or input_mode = 3 Then
            Dim mojiretu As String
            mojiretu = txt_pic.Text.Replace(Environment.NewLine, "")
            If mojiretu.Length = 0 Then
            Else
                Dim mojiretu2 As String
                mojiretu2 = ""
                If Mid(mojiretu, 65, 1) = "O" Then
                Else
                    mojiretu2 = Mid(mojiretu, 1, 64)
                    mojiretu2 = mojiretu2 + "O"
                    mojiretu2 = mojiretu2 + Mid(mojiretu, 66, 1)
                    txt_pic.Text = mojiretu2
                    txt_pic.Update()
                End If

            End If

        End If

    End Sub


    ''' <summary>
    ''' Character 66 becomes "*" and the first 65 characters are kept. Unlike the handlers above,
    ''' this also runs in mode 4.
    ''' </summary>
    Private Sub rd_c_black_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rd_c_black.CheckedChanged

        If input_mode = 2 Or input_mode = 3 Or input_mode = 4 Then
            Dim mojiretu As String
            mojiretu = txt_pic.Text.Replace(Environment.NewLine, "")
            If mojiretu.Length = 0 Then
            Else
                Dim mojiretu2 As String
                mojiretu2 = ""
                If Mid(mojiretu, 66, 1) = "*" Then
                Else
                    mojiretu2 = Mid(mojiretu, 1, 65)
                    mojiretu2 = mojiretu2 + "*"
                    txt_pic.Text = mojiretu2
                    txt_pic.Update()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same as rd_c_black_CheckedChanged, except that "O" is placed at character 66.
    ''' </summary>
    Private Sub rd_c_white_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rd_c_white.CheckedChanged

        '白を選択する　当面は白のみ

        If input_mode = 2 Or input_mode = 3 Or input_mode = 4 Then
            Dim mojiretu As String
            mojiretu = txt_pic.Text.Replace(Environment.NewLine, "")
            If mojiretu.Length = 0 Then
            Else
                Dim mojiretu2 As String
                mojiretu2 = ""
                If Mid(mojiretu, 66, 1) = "O" Then
                Else
                    mojiretu2 = Mid(mojiretu, 1, 65)
                    mojiretu2 = mojiretu2 + "O"
                    txt_pic.Text = mojiretu2
                    txt_pic.Update()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' A change of orientation option returns the form to output mode with an empty picture and
    ''' memo, so the next quiz builds its grid with the new setting.
    ''' </summary>
    Private Sub ck_auto_reverse_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ck_auto_reverse.CheckedChanged
        rd_input_mode.Checked = False
        rd_output_mode.Checked = True
        initialize()
        number_show()
        txt_pic.Clear()
        txt_memo.Clear()

        ck_show.Checked = False
        exe.Focus()
        ck_color_clear.Checked = False
        lbl_now_button.Text = "nothing"
    End Sub

End Class
