' Loads and saves the reversi training data kept in a Shift-JIS CSV beside the executable, and
' converts board positions between the on-screen grid, the text boxes and a 64-character string
' with one character per square ('*' black, 'O' white, '-' empty). input_data fills the shared
' per-slot arrays, indexed by row i and column j, from the file; output_data writes them back in
' the same section order; output_data_i rereads the file, opens an empty slot by shifting later
' slots, then saves. half_pic and output_s turn the grid into the position string shown in
' txt_pic, while file_exe_Click builds one from a fixed-layout text file. The CSV is read by row
' counts rather than by header search, so folda_no, folda_data_no and colum_data must match
' between a save and the next load.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the CSV section by section in the order output_data writes it. Fields that are empty
    ''' leave the array entry as it was, so loading does not clear slots whose fields are blank.
    ''' </summary>
    Sub input_data()
        Dim flag As Boolean
        Dim RStr() As String
        Dim pic_field As String
        flag = False
        Dim file_path As String
        file_path = Application.StartupPath & "\reversi_data.csv"
        ' The sums are rebuilt from the player colour of each loaded slot.
        white_sum = 0
        black_sum = 0
        Dim Rline As String
        Dim i As Integer
        Dim j As Integer

        Dim reader As New IO.StreamReader(file_path, _
             System.Text.Encoding.GetEncoding("Shift-JIS"))
        ' Skips the "Name" header row.
        reader.ReadLine()
        For i = 1 To folda_no
            Rline = reader.ReadLine
            RStr = Rline.Split(",")
            ' Only the first field of each tab row is used.
            tab_name2(i) = RStr(0)
        Next i
        reader.ReadLine()
        For i = 1 To folda_data_no * folda_no
            Rline = reader.ReadLine
            RStr = Rline.Split(",")
            ' Field 0 holds the al_c(i) label written by output_data, so the name is field 1.
            lbl_name(i) = RStr(1)
        Next i
        ' The settings row is label/value pairs, so the values sit at the odd indexes 1, 3, 5, 7
        ' and 9.
        Rline = reader.ReadLine
        RStr = Rline.Split(",")
        black_c = Val(RStr(1))
        white_c = Val(RStr(3))
        ' A missing "Till" label or a value of 0 falls back to 45.
        If RStr(4) = "Till" Then
            till = Val(RStr(5))
            If Val(RStr(5)) = 0 Then
                Comb_till.Text = "45"
                till = 45
            End If
            Comb_till.Text = till
        Else
            Comb_till.Text = "45"
            till = 45
        End If
        Comb_till.Update()
        Abst_c = Val(RStr(7))
        ' Rows without the AutoReverse pair have nine or fewer fields and default to 1.
        If RStr.Length > 9 Then
            auto_reverse = Val(RStr(9))
        Else
            auto_reverse = 1
        End If
        reader.ReadLine()
        ' m is a running row number across all slots and becomes the index_no key.
        Dim m As Integer = 0
        For i = 1 To folda_data_no * folda_no
            For j = 1 To colum_data
                m = m + 1
                Rline = reader.ReadLine
                RStr = Rline.Split(",")
                ' A first data row with exactly six fields ends the whole load at once; flag
                ' carries the exit out of the outer loop.
                If m = 1 And RStr.Length = 6 Then
                    flag = True
                    Exit For
                End If
                If RStr(0) <> "" Then
                    index_no(m) = Val(RStr(0))
                    data_no(i, j) = Val(RStr(0))
                End If
                If RStr(2) <> "" Then kifu_count(i, j) = Val(RStr(2))
                If RStr(3) <> "" Then mistake_num(i, j) = Val(RStr(3))
                If RStr(4) <> "" Then
                    memo(i, j) = RStr(4)
                    ' trap_num is only ever set to 1 here; a memo without "!" leaves the previous
                    ' value.
                    If memo(i, j).Contains("!") Then
                        trap_num(i, j) = 1
                    End If
                End If
                If RStr(6) <> "" Then kifu_data(i, j) = RStr(6)
                If RStr(5) <> "" Then
                    ' A leading apostrophe is stripped so that character positions count from the
                    ' first board square.
                    If Mid(RStr(5), 1, 1) = "'" Then
                        pic_field = Mid(RStr(5), 2)
                    Else
                        pic_field = RStr(5)
                    End If
                    ' Field layout: squares 1 to 64, then the initial colour at 65 and the player
                    ' colour at 66; '*' gives 1, 'O' gives 2, and anything else leaves the value
                    ' unchanged.
                    If Mid(pic_field, 65, 1) = "*" Then
                        initial_c(i, j) = 1
                    ElseIf Mid(pic_field, 65, 1) = "O" Then
                        initial_c(i, j) = 2
                    End If
                    If Mid(pic_field, 66, 1) = "*" Then
                        black_sum = black_sum + 1
                        player_c(i, j) = 1
                    ElseIf Mid(pic_field, 66, 1) = "O" Then
                        white_sum = white_sum + 1
                        player_c(i, j) = 2
                    End If
                    ' Only the 64 square characters are kept; the colour suffix lives in initial_c
                    ' and player_c and is re-appended by output_data.
                    halfway_pic_data(i, j) = Mid(pic_field, 1, 64)
                    kifu_data_n(i, j) = n_count(halfway_pic_data(i, j))
                End If
                If RStr(7) <> "" Then ck(i, j) = RStr(7)
                ' The rec field is optional; an eight-field row leaves rec untouched.
                If RStr.Length = 8 Then
                Else
                    If RStr(8) <> "" Then rec(i, j) = RStr(8)
                End If
            Next j
            If flag = True Then
                Exit For
            End If
        Next i
        flag = False
        reader.Close()
    End Sub

    ''' <summary>
    ''' Counts '*' and 'O' in the first 64 characters and subtracts the four starting discs, e.g. 14
    ''' discs gives 10. Mid returns "" past the end of a short string, so an empty string gives -4.
    ''' </summary>
    Function n_count(ByVal pic As String) As Integer
        Dim i As Integer
        n_count = 0
        For i = 1 To 64
            If Mid(pic, i, 1) = "*" Or Mid(pic, i, 1) = "O" Then
                n_count = n_count + 1
            End If
        Next i
        n_count = n_count - 4
    End Function

    Sub output_data()
        Dim sEncode As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift-JIS")
        ' Val of non-numeric text is 0, which input_data turns back into 45 on the next load.
        till = Val(Comb_till.Text)
        Dim file_path As String
        file_path = Application.StartupPath & "\reversi_data.csv"
        Call button_name()
        Dim i, j As Integer
        Dim writer As IO.StreamWriter
        ' False overwrites the file rather than appending.
        writer = New IO.StreamWriter(file_path, False, sEncode)
        ' The section order and field positions must stay in step with input_data, which reads by
        ' position.
        writer.Write("Name")
        writer.WriteLine()
        For i = 1 To folda_no
            writer.Write(tab_name2(i))
            writer.WriteLine()
        Next i
        writer.Write("Item")
        writer.Write(",")
        writer.Write("Memo")
        writer.Write(",")
        writer.WriteLine()
        For i = 1 To folda_data_no * folda_no
            ' The label goes in field 0 and is ignored on load; the name in field 1 is what
            ' input_data reads.
            writer.Write(al_c(i))
            writer.Write(",")
            writer.Write(lbl_name(i))
            writer.Write(",")
            writer.WriteLine()
        Next i
        writer.Write("Black")
        writer.Write(",")
        writer.Write(black_c)
        writer.Write(",")
        writer.Write("White")
        writer.Write(",")
        writer.Write(white_c)
        writer.Write(",")
        writer.Write("Till")
        writer.Write(",")
        writer.Write(till)
        writer.Write(",")
        writer.Write("Abst")
        writer.Write(",")
        writer.Write(Abst_c)
        writer.Write(",")
        writer.Write("AutoReverse")
        writer.Write(",")
        ' The saved flag comes from the checkbox, not from the value loaded earlier.
        If ck_auto_reverse.Checked Then
            auto_reverse = 1
        Else
            auto_reverse = 0
        End If
        writer.Write(auto_reverse)
        writer.WriteLine()
        writer.Write("No")
        writer.Write(",")
        writer.Write("Cont_name")
        writer.Write(",")
        writer.Write("Exercise")
        writer.Write(",")
        writer.Write("Mistake")
        writer.Write(",")
        writer.Write("Memo")
        writer.Write(",")
        writer.Write("Data")
        writer.WriteLine()
        Dim n_c As Integer = 0
        Dim data_name As String
        For i = 1 To folda_data_no * folda_no
            For j = 1 To colum_data
                n_c = n_c + 1
                ' Str(3) yields " 3", and Mid from position 2 drops the leading space, giving
                ' al_c(i) followed by "3"; the last column is named with "_sum" instead.
                data_name = al_c(i) & Mid(Str(j), 2)
                If j = colum_data Then
                    data_name = al_c(i) & "_sum"
                End If
                ' This running number is read back into index_no.
                writer.Write(n_c)
                writer.Write(",")
                writer.Write(data_name)
                writer.Write(",")
                writer.Write(kifu_count(i, j))
                writer.Write(",")
                writer.Write(mistake_num(i, j))
                writer.Write(",")
                writer.Write(memo(i, j))
                writer.Write(",")
                ' These two all-'O' values are treated as no position and written as an empty
                ' field.
                If halfway_pic_data(i, j) = "OOOOOOOOOOOOOOOOOOOOOOOOOOO" Then
                    halfway_pic_data(i, j) = ""
                End If
                If halfway_pic_data(i, j) = "O" Then
                    halfway_pic_data(i, j) = ""
                End If
                ' Appending the initial and player colour characters produces the 66-character
                ' field input_data splits; a colour of 0 adds nothing, leaving a shorter field.
                ' The suffix is appended to the array entry itself, so it stays there until
                ' input_data reloads the 64 characters.
                If halfway_pic_data(i, j) <> "" Then
                    If initial_c(i, j) = 1 Then
                        halfway_pic_data(i, j) += "*"
                    ElseIf initial_c(i, j) = 2 Then
                        halfway_pic_data(i, j) += "O"
                    End If
                    If player_c(i, j) = 1 Then
                        halfway_pic_data(i, j) += "*"
                    ElseIf player_c(i, j) = 2 Then
                        halfway_pic_data(i, j) += "O"
                    End If
                Else
                    halfway_pic_data(i, j) = ""
                End If
                writer.Write(halfway_pic_data(i, j))
                writer.Write(",")
                writer.Write(kifu_data(i, j))
                writer.Write(",")
                writer.Write(ck(i, j))
                writer.Write(",")
                writer.Write(rec(i, j))
                writer.WriteLine()
            Next j
        Next i
        ' The trailing blank line is never reached by input_data because it reads a fixed number
        ' of rows.
        writer.WriteLine()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Opens an empty slot directly after (insert1, insert2) by shifting later slots one column
    ''' right up to (brock_end1, brock_end2), then saves. Column colum_data, the "_sum" slot, is
    ''' never moved, and index_no, data_no and lbl_name are not shifted.
    ''' </summary>
    Sub output_data_i()
        ' The shift starts from the file's contents rather than from unsaved edits.
        Call input_data()
        ' The snapshot is required because each shifted slot copies from j - 1, which an ascending
        ' in-place loop would already have overwritten.
        For i = 1 To folda_data_no * folda_no
            For j = 1 To colum_data
                kifu_count2(i, j) = kifu_count(i, j)
                mistake_num2(i, j) = mistake_num(i, j)
                memo2(i, j) = memo(i, j)
                initial_c2(i, j) = initial_c(i, j)
                player_c2(i, j) = player_c(i, j)
                halfway_pic_data2(i, j) = halfway_pic_data(i, j)
                kifu_data2(i, j) = kifu_data(i, j)
                ck2(i, j) = ck(i, j)
                rec2(i, j) = rec(i, j)
                trap_num2(i, j) = trap_num(i, j)
            Next j
        Next i
        ' Same-row case: only row brock_end1 changes.
        If insert1 = brock_end1 Then
            For j = 1 To colum_data - 1
                ' Slot insert2 + 1 becomes the empty slot.
                If j = insert2 Then
                    Dim k As Integer = j + 1
                    kifu_count(brock_end1, k) = 0
                    mistake_num(brock_end1, k) = 0
                    memo(brock_end1, k) = ""
                    initial_c(brock_end1, k) = 0
                    player_c(brock_end1, k) = 0
                    halfway_pic_data(brock_end1, k) = ""
                    kifu_data(brock_end1, k) = ""
                    ck(brock_end1, k) = ""
                    rec(brock_end1, k) = ""
                    trap_num(brock_end1, k) = 0
                ElseIf j > insert2 + 1 And j <= brock_end2 Then
                    kifu_count(brock_end1, j) = kifu_count2(brock_end1, j - 1)
                    mistake_num(brock_end1, j) = mistake_num2(brock_end1, j - 1)
                    memo(brock_end1, j) = memo2(brock_end1, j - 1)
                    initial_c(brock_end1, j) = initial_c2(brock_end1, j - 1)
                    player_c(brock_end1, j) = player_c2(brock_end1, j - 1)
                    halfway_pic_data(brock_end1, j) = halfway_pic_data2(brock_end1, j - 1)
                    kifu_data(brock_end1, j) = kifu_data2(brock_end1, j - 1)
                    ck(brock_end1, j) = ck2(brock_end1, j - 1)
                    rec(brock_end1, j) = rec2(brock_end1, j - 1)
                    trap_num(brock_end1, j) = trap_num2(brock_end1, j - 1)
                End If
            Next j
        Else
            ' Multi-row case: the shift ripples from row insert1 to row brock_end1 using columns 1
            ' to colum_data - 1; rows before insert1 stay as they were.
            For i = 1 To brock_end1
                For j = 1 To colum_data - 1
                    If i = insert1 And j = insert2 Then
                        Dim k As Integer = j + 1
                        kifu_count(i, k) = 0
                        mistake_num(i, k) = 0
                        memo(i, k) = ""
                        initial_c(i, k) = 0
                        player_c(i, k) = 0
                        halfway_pic_data(i, k) = ""
                        kifu_data(i, k) = ""
                        ck(i, k) = ""
                        rec(i, k) = ""
                        trap_num(i, k) = 0
                    ElseIf i = insert1 And j > insert2 + 1 And j <= colum_data - 1 Then
                        kifu_count(i, j) = kifu_count2(i, j - 1)
                        mistake_num(i, j) = mistake_num2(i, j - 1)
                        memo(i, j) = memo2(i, j - 1)
                        initial_c(i, j) = initial_c2(i, j - 1)
                        player_c(i, j) = player_c2(i, j - 1)
                        halfway_pic_data(i, j) = halfway_pic_data2(i, j - 1)
                        kifu_data(i, j) = kifu_data2(i, j - 1)
                        ck(i, j) = ck2(i, j - 1)
                        rec(i, j) = rec2(i, j - 1)
                        trap_num(i, j) = trap_num2(i, j - 1)
                    ElseIf i >= insert1 + 1 And i <= brock_end1 And j = 1 Then
                        ' The last shifting column of the previous row moves to column 1 of this
                        ' row.
                        kifu_count(i, j) = kifu_count2(i - 1, colum_data - 1)
                        mistake_num(i, j) = mistake_num2(i - 1, colum_data - 1)
                        memo(i, j) = memo2(i - 1, colum_data - 1)
                        initial_c(i, j) = initial_c2(i - 1, colum_data - 1)
                        player_c(i, j) = player_c2(i - 1, colum_data - 1)
                        halfway_pic_data(i, j) = halfway_pic_data2(i - 1, colum_data - 1)
                        kifu_data(i, j) = kifu_data2(i - 1, colum_data - 1)
                        ck(i, j) = ck2(i - 1, colum_data - 1)
                        rec(i, j) = rec2(i - 1, colum_data - 1)
                        trap_num(i, j) = trap_num2(i - 1, colum_data - 1)
                    ElseIf i >= insert1 + 1 And i <= brock_end1 And j > 1 And j <= colum_data - 1 And (i < brock_end1 Or j <= brock_end2) Then
                        kifu_count(i, j) = kifu_count2(i, j - 1)
                        mistake_num(i, j) = mistake_num2(i, j - 1)
                        memo(i, j) = memo2(i, j - 1)
                        initial_c(i, j) = initial_c2(i, j - 1)
                        player_c(i, j) = player_c2(i, j - 1)
                        halfway_pic_data(i, j) = halfway_pic_data2(i, j - 1)
                        kifu_data(i, j) = kifu_data2(i, j - 1)
                        ck(i, j) = ck2(i, j - 1)
                        rec(i, j) = rec2(i, j - 1)
                        trap_num(i, j) = trap_num2(i, j - 1)
                    End If
                Next j
            Next i
        End If
        ' Setting SelectedIndex on an empty combo box would throw, so each is checked first;
        ' Comb_2 moves one past insert2.
        If Comb_1.Items.Count > 0 Then
            Comb_1.SelectedIndex = insert1
            Comb_1.Update()
        End If
        If Comb_2.Items.Count > 0 Then
            Comb_2.SelectedIndex = insert2 + 1
            Comb_2.Update()
        End If
        Call output_data()
    End Sub

    ''' <summary>
    ''' Fills a local 8x8 array row by row from the string; cell_status is then taken from txt_pic's
    ''' text, not from kifu_s.
    ''' </summary>
    Private Sub half_pic_reverse(ByVal kifu_s As String)
        Dim n_k As Integer = 0
        Dim nn_kifu As String = ""
        Dim cell(7, 7) As Integer
        n_k = 0
        For i = 0 To 7
            For j = 0 To 7
                n_k = n_k + 1
                nn_kifu = Mid(kifu_s, n_k, 1)
                If nn_kifu = "*" Then
                    cell(i, j) = 1
                ElseIf nn_kifu = "O" Then
                    cell(i, j) = 2
                ElseIf nn_kifu = "-" Then
                    cell(i, j) = 0
                End If
            Next j
        Next i
        cell_status = txt_pic.Text
    End Sub
    ''' <summary>
    ''' X_Now and Y_Now are zero-based, while the XStr and YStr tables are indexed from 1.
    ''' </summary>
    Sub kifu()
        Dim n_kifu As String
        n_kifu = XStr(X_Now + 1) & YStr(Y_Now + 1)
        txt_kifu.Text += n_kifu
        txt_kifu.Update()
    End Sub

    ''' <summary>
    ''' Builds the 64-character position by sampling each square's pixel centre, assuming 48-pixel
    ''' squares. A status other than the three listed adds no character, leaving the string short.
    ''' </summary>
    Private Sub half_pic(ByVal pp As Boolean)
        Dim x, y As Integer
        cell_status = ""
        Dim cell_x, cell_y As Single
        Dim nn_x, nn_y As Integer
        If pp = True Then
            For y = 0 To 7
                ' The centre is (48y + 48(y + 1)) / 2 = 48y + 24, e.g. y = 2 gives 120.
                cell_y = CSng((y * 48 + (y + 1) * 48) / 2)
                For x = 0 To 7
                    cell_x = CSng((x * 48 + (x + 1) * 48) / 2)
                    If Grid.CellFromPoint(cell_x, cell_y, upside).Status = CellStatus.Black Then
                        cell_status += "*"
                    ElseIf Grid.CellFromPoint(cell_x, cell_y, upside).Status = CellStatus.White Then
                        cell_status += "O"
                    ElseIf Grid.CellFromPoint(cell_x, cell_y, upside).Status = CellStatus.Nothing Then
                        cell_status += "-"
                    End If
                Next x
            Next y
        Else
            ' When pp is False, squares are sampled from the last pixel row and column backwards,
            ' reading 7 - x and 7 - y.
            For y = 0 To 7
                nn_y = 7 - y
                cell_y = CSng((nn_y * 48 + (nn_y + 1) * 48) / 2)
                For x = 0 To 7
                    nn_x = 7 - x
                    cell_x = CSng((nn_x * 48 + (nn_x + 1) * 48) / 2)
                    If Grid.CellFromPoint(cell_x, cell_y, upside).Status = CellStatus.Black Then
                        cell_status += "*"
                    ElseIf Grid.CellFromPoint(cell_x, cell_y, upside).Status = CellStatus.White Then
                        cell_status += "O"
                    ElseIf Grid.CellFromPoint(cell_x, cell_y, upside).Status = CellStatus.Nothing Then
                        cell_status += "-"
                    End If
                Next x
            Next y
        End If
    End Sub

    ''' <summary>
    ''' Produces the 66-character layout the CSV stores: 64 squares, the side to move, then the
    ''' user's own colour. Returns False without touching txt_pic if either radio pair is unset.
    ''' </summary>
    Function output_s() As Boolean
        Call half_pic(upside)
        If rd_black.Checked = True Then
            cell_status_out = cell_status & "*"
            PlayerColor = CellStatus.Black
        ElseIf rd_white.Checked = True Then
            cell_status_out = cell_status & "O"
            PlayerColor = CellStatus.White
        Else
            ' The message depends on input_mode, but error_mes is set in every failing case.
            If input_mode <> 1 Then MsgBox("初期設定局面の手番が設定されていません。")
            error_mes = True
            Return False
        End If
        If rd_c_black.Checked = True Then
            cell_status_out += "*"
        ElseIf rd_c_white.Checked = True Then
            cell_status_out += "O"
        Else
            If input_mode = 3 Then MsgBox("自分の色が設定されていません。")
            error_mes = True
            Return False
        End If
        txt_pic.Text = cell_status_out
        ' The move record is restored unless lbl_nm shows "0".
        If lbl_nm.Text <> "0" Then txt_kifu.Text = kifu_status
        Return True
    End Function

    ''' <summary>
    ''' In input_mode 4 a missing own colour only produces a warning; pic_start runs regardless.
    ''' </summary>
    Private Sub start_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles start_exe.Click
        If input_mode = 4 Then
            If rd_c_black.Checked = True Then
            ElseIf rd_c_white.Checked = True Then
            Else
                MsgBox("自分の色が設定されていません。")
            End If
        End If
        Call pic_start()
    End Sub

    ''' <summary>
    ''' Resets the form for entering a new position in input mode 3, with mode 1 and Number 0.
    ''' </summary>
    Private Sub SelectNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectNew.Click
        PictureBox1.Enabled = True
        ck_auto_reverse.Checked = True
        Call comb_int()
        input_mode = 3
        rd_input_mode.Checked = True
        rd_output_mode.Checked = False
        rd_b.Checked = True
        ' Setting Checked raises CheckedChanged only when the value actually changes, so
        ' ck_mode_CheckedChanged may or may not run here.
        ck_mode.Checked = True
        Grid.Clear()
        PictureBox1.Invalidate()
        txt_pic.Clear()
        txt_kifu.Clear()
        txt_kifu2.Clear()
        txt_memo.Clear()
        cell_status = ""
        kifu_status = ""
        ck_mode.Checked = True
        rd_black.Checked = False
        rd_white.Checked = False
        rd_c_black.Checked = False
        rd_c_white.Checked = False
        mode = 1
        lbl_now_button.Text = "nothing"
        file_exe3.Enabled = True
        Number = 0
    End Sub

    ''' <summary>
    ''' Focuses and selects all text so the position can be copied or replaced in one step.
    ''' </summary>
    Private Sub SelectPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectPic.Click
        txt_pic.Focus()
        txt_pic.SelectAll()
    End Sub

    Private Sub SelectMovement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMovement.Click
        txt_kifu.Focus()
        txt_kifu.SelectAll()
    End Sub

    ''' <summary>
    ''' Any change forces the input-mode radio on; the statuses are cleared only when the box
    ''' becomes checked.
    ''' </summary>
    Private Sub ck_mode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ck_mode.CheckedChanged
        rd_output_mode.Checked = False
        rd_input_mode.Checked = True
        If ck_mode.Checked = True Then
            cell_status = ""
            kifu_status = ""
        End If
    End Sub

    ''' <summary>
    ''' Resets the form like SelectNew_Click, without comb_int, mode or Number, then loads a
    ''' position and move record from wz.txt in the startup folder.
    ''' </summary>
    Private Sub file_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles file_exe.Click
        input_mode = 3
        rd_input_mode.Checked = True
        rd_output_mode.Checked = False
        rd_b.Checked = True
        ck_mode.Checked = True
        Grid.Clear()
        PictureBox1.Invalidate()
        txt_pic.Clear()
        txt_kifu.Clear()
        txt_kifu2.Clear()
        txt_memo.Clear()
        cell_status = ""
        kifu_status = ""
        rd_black.Checked = False
        rd_white.Checked = False
        rd_c_black.Checked = False
        rd_c_white.Checked = False
        Dim file_path As String
        Dim r_Line(8) As String
        Dim r_pic(8, 8) As Integer
        file_path = Application.StartupPath & "\wz.txt"
        Dim i As Integer
        Dim j As Integer
        Dim kifu_line As String
        Dim InputB As String
        Dim reader As New IO.StreamReader(file_path, _
        System.Text.Encoding.GetEncoding("Shift-JIS"))
        ' Skips the first five rows; the sixth holds the move record.
        reader.ReadLine()
        For i = 1 To 4
            InputB = reader.ReadLine
        Next i
        InputB = reader.ReadLine
        kifu_line = InputB
        kifu_status = kifu_line
        ' An empty move record is reported, but loading continues.
        If Len(kifu_line) = 0 Then
            MsgBox("経過の棋譜がありません")
        End If
        reader.ReadLine()
        InputB = reader.ReadLine
        ' Characters 6 and 7 equal to "##" mean black moves; anything else means white.
        If Mid(InputB, 6, 2) = "##" Then
            move_p = 1
            rd_black.Checked = True
        Else
            move_p = 2
            rd_white.Checked = True
        End If
        ' Skips two rows; the following eight are board rows stored in r_Line(1) to r_Line(8).
        For i = 8 To 9
            InputB = reader.ReadLine
        Next i
        For i = 10 To 17
            r_Line(i - 9) = reader.ReadLine
        Next i
        reader.Close()
        Dim w_c As String
        For i = 1 To 8
            For j = 1 To 8
                ' Square j starts at column 4 + 3(j - 1), so j = 1 reads columns 4-5 and j = 8
                ' reads 25-26; "##" is black, "()" is white, and anything else is empty.
                w_c = Mid(r_Line(i), 4 + 3 * (j - 1), 2)
                If w_c = "##" Then
                    r_pic(i, j) = 1
                ElseIf w_c = "()" Then
                    r_pic(i, j) = 2
                Else
                    r_pic(i, j) = 0
                End If
            Next j
        Next i
        InputB = ""
        For i = 1 To 8
            For j = 1 To 8
                If r_pic(i, j) = 1 Then
                    InputB = InputB & "*"
                ElseIf r_pic(i, j) = 2 Then
                    InputB = InputB & "O"
                Else
                    InputB = InputB & "-"
                End If
            Next j
        Next i
        ' Only the side to move is appended, giving 65 characters with no own-colour character,
        ' unlike output_s.
        If move_p = 1 Then
            InputB = InputB & "*"
        ElseIf move_p = 2 Then
            InputB = InputB & "O"
        End If
        txt_pic.Text = InputB
        cell_status = txt_pic.Text
        ' The grid is rebuilt from this string, and then the board is redrawn.
        Grid.Initialize(cell_status)
        PictureBox1.Invalidate()
        number_show()
        txt_kifu.Text = kifu_line
        Line_data = kifu_line
        Number = 0
    End Sub

End Class
