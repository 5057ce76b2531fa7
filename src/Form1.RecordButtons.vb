' Builds the record-selection interface of the form and handles clicks on it. On load,
' control_make lays out one tab page per folder, and each page holds several groups. Every group
' gets a column of record buttons, a checkbox per record, header labels and a "_sum" button, all
' named from the al_c prefixes that button_name fills. CreateControlCollection then collects every
' control by name so Form1_Load can attach the click handlers. Each handler decodes the group
' index and row from the sender's name, stores them in selected_x and selected_y, and loads that
' slot's position, record and colours from the shared arrays into Grid and the labels. Checkbox
' clicks and inserts write through output_data, then reread with input_data and redraw with
' display_c.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a Hashtable mapping each control's Name to the control, covering every nested level
    ''' below Container but not Container itself; AppendControlCollection does the filling.
    ''' </summary>
    Public Shared Function CreateControlCollection(ByVal Container As Control) As Hashtable

        '返される値を初期化
        Dim ret As New Hashtable

        AppendControlCollection(Container, ret)
        Return ret
    End Function

    ''' <summary>
    ''' コントロール コレクションを作成します (補助関数)。
    ''' </summary>
    ''' <param name="Container">コントロール コレクションのルートとなるコンテナー</param>
    ''' <param name="Hash">コントロールが格納される有効な Hashtable オブジェクト</param>
    Private Shared Sub AppendControlCollection(ByVal Container As Control, _
                                               ByVal Hash As Hashtable)

        Dim ctl As Control
        ' Children are added before their parent. Since the table is keyed by Name, a later
        ' control with the same name replaces the earlier entry.
        For Each ctl In Container.Controls

            '再帰呼び出し
            If ctl.Controls.Count > 0 Then AppendControlCollection(ctl, Hash)

            'Hash に格納
            Hash(ctl.Name) = ctl

        Next
    End Sub

    ''' <summary>
    ''' Order matters here. input_data loads the stored arrays first. control_make must create the
    ''' named buttons and checkboxes before the name table is built, because handlers are wired only
    ''' to controls that already exist.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ReverseGrid内のデータを読み込む
        input_data()
        cross = True
        Call initialize()

        control_make()
        ' comb_make reads al_c, which control_make filled through button_name, so it has to follow
        ' control_make.
        Call comb_make()
        TrackBar1.Minimum = 0
        TrackBar1.Maximum = 2000
        TrackBar1.Value = 1600
        ' Offers the values 45 through 60, then shows the current till value as text.
        For till_i = 45 To 60
            Comb_till.Items.Add(CStr(till_i))
        Next
        Comb_till.Text = till
        If auto_reverse = 1 Then
            ck_auto_reverse.Checked = True
        Else
            ck_auto_reverse.Checked = False
        End If

        ' Built after control_make so the dynamically created tab pages and their buttons are
        ' included.
        Dim dic As Hashtable = Form1.CreateControlCollection(Me)

        ' For each group i, columns 1 to colum_data - 1 are record rows and the last pass handles
        ' the group's sum button. Names are rebuilt exactly as control_make wrote them: group 28
        ' row 3 gives "ab3" and "ckbab3", and the last pass gives "ab_sum".
        For i = 1 To folda_data_no * folda_no
            For j1 = 1 To colum_data
                If j1 < colum_data Then
                    Dim btn_name As String
                    ' Str puts a leading space before a non-negative number, and Mid(..., 2)
                    ' strips it. Str(3) is " 3" and gives "3", matching the plain concatenation in
                    ' control_make.
                    btn_name = al_c(i) & Mid(Str(j1), 2)
                    For Each con2 As Control In dic.Values
                        If TypeOf con2 Is Button Then
                            If con2.Name = btn_name Then
                                AddHandler con2.Click, AddressOf RecordButton_Click
                            End If
                        End If
                    Next
                    Dim ckb_name As String
                    ckb_name = "ckb" & al_c(i) & Mid(Str(j1), 2)
                    For Each con2 As Control In dic.Values
                        If TypeOf con2 Is CheckBox Then
                            If con2.Name = ckb_name Then
                                AddHandler con2.Click, AddressOf RecordCheckBox_Click
                            End If
                        End If
                    Next
                Else
                    Dim sum_name As String
                    sum_name = al_c(i) & "_sum"
                    For Each con2 As Control In dic.Values
                        If TypeOf con2 Is Button Then
                            If con2.Name = sum_name Then
                                AddHandler con2.Click, AddressOf SumButton_Click
                            End If
                        End If
                    Next
                End If
            Next
        Next
        display_c()
        ' The track bar keeps 400 once loading ends; 1600 only holds while the controls are built
        ' and displayed.
        TrackBar1.Value = 400

    End Sub
    ''' <summary>
    ''' Fills the name tables: XStr(1..8) gets "a" to "h", YStr(1..8) gets "1" to "8", and al_c gets
    ''' group prefixes, first the 26 single letters and then two-letter ones.
    ''' </summary>
    Sub button_name()
        XStr(1) = "a"
        XStr(2) = "b"
        XStr(3) = "c"
        XStr(4) = "d"
        XStr(5) = "e"
        XStr(6) = "f"
        XStr(7) = "g"
        XStr(8) = "h"

        For this_i = 1 To 8
            YStr(this_i) = Mid(Str(this_i), 2)

        Next this_i
        For this_i = 1 To 8
            al_c(this_i) = XStr(this_i)
        Next this_i
        al_c(9) = "i"
        al_c(10) = "j"
        al_c(11) = "k"
        al_c(12) = "l"
        al_c(13) = "m"
        al_c(14) = "n"
        al_c(15) = "o"
        al_c(16) = "p"
        al_c(17) = "q"
        al_c(18) = "r"
        al_c(19) = "s"
        al_c(20) = "t"
        al_c(21) = "u"
        al_c(22) = "v"
        al_c(23) = "w"
        al_c(24) = "x"
        al_c(25) = "y"
        al_c(26) = "z"
        Dim this_j As Integer
        this_j = 26
        ' The index continues from 27: al_c(27) = "aa", al_c(28) = "ab", al_c(53) = "ba", and the
        ' last, al_c(260), is "iz". So al_c must hold at least 260 entries.
        For this_i = 1 To 9
            For this_j1 = 1 To 26
                this_j = this_j + 1
                al_c(this_j) = al_c(this_i) & al_c(this_j1)
            Next this_j1

        Next this_i


    End Sub
    ''' <summary>
    ''' Both lists start with "Auto" at index 0. Comb_1 then lists every group prefix and Comb_2
    ''' lists row numbers 1 to colum_data - 1. DropDownList blocks free text, so only these entries
    ''' can be chosen.
    ''' </summary>
    Sub comb_make()
        With Comb_1
            .Items.Add("Auto")
            For i = 1 To folda_data_no * folda_no
                .Items.Add(al_c(i))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList    ' ドロップダウンスタイルをリストにする
            .SelectedIndex = 0
        End With

        With Comb_2
            .Items.Add("Auto")
            For i = 1 To colum_data - 1
                .Items.Add(CStr(i))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = 0

        End With
    End Sub

    ''' <summary>
    ''' Puts both lists back on "Auto". The count check avoids setting SelectedIndex on an empty
    ''' list, which would throw.
    ''' </summary>
    Sub comb_int()
        If Comb_1.Items.Count > 0 Then
            Comb_1.SelectedIndex = 0
            Comb_1.Update()
        End If
        If Comb_2.Items.Count > 0 Then
            Comb_2.SelectedIndex = 0
            Comb_2.Update()
        End If

    End Sub
    ''' <summary>
    ''' button_name runs first because every control name and label below is built from al_c.
    ''' </summary>
    Sub control_make()
        button_name()
        ' ++TabControlを動的生成 ++
        Dim myTabcontrol As New TabControl                  ' TabControlコントロール用のオブジェクト
        With myTabcontrol                                   ' TabControlコントロールの設定
            .Name = "TabControl1"                           ' 名前
            .Left = 510                                        ' Location.X
            .Top = 20                                            ' Location.Y
            .Width = 720                                       ' Size.Cx
            .Height = 610                                      ' Size.Y
            .Visible = True                                 ' 表示フラグ
        End With

        Me.Controls.Add(myTabcontrol)                       ' TabControlコントロールをフォームに追加

        ' ++タブページを生成++
        Dim myTabPage As TabPage
        For i = 0 To folda_no - 1

            myTabPage = New TabPage()                     ' タブページ生成
            ' TabPageプロパティの変更.
            myTabPage.UseVisualStyleBackColor = True
            myTabPage.Text = tab_name2(i + 1)                    ' タブタイトル
            myTabPage.Name = "tabpage" & (i + 1)

            ' The tab control is looked up by the name given above. That name and "tabpage" & n
            ' must stay in step with the lookups through folda below.
            Me.Controls("TabControl1").Controls.Add(myTabPage)     ' TabControlコントロールに追加

        Next
        Dim j1 As Integer
        Dim folda As String
        Dim hairetu2 As Integer
        Dim hairetu3 As Integer
        Dim hairetu4 As Integer
        hairetu2 = 0
        hairetu3 = 30
        hairetu4 = 0
        ' hairetu2 keeps counting across pages, so group numbers are global: with folda_data_no =
        ' 8, the first group on the second page is hairetu2 = 9, prefix "i". hairetu4 likewise
        ' numbers the row labels across all groups.
        For j = 0 To folda_no - 1
            folda = "tabpage" & j + 1
            For cc = 1 To folda_data_no
                hairetu2 = hairetu2 + 1

                lbl = New Label()
                Dim lblName_str As String
                lblName_str = "lbl_" & al_c(hairetu2)
                lbl.Name = lblName_str
                lbl.Text = lblName_str
                ' Each group takes an 85-pixel column starting at x = 30. Group cc = 2 has its
                ' label at x = 125 and its buttons at x = 115.
                lbl.Location = New System.Drawing.Point(hairetu3 + 10 + 85 * (cc - 1), 5)
                '表示するラベルの大きさを指定（見栄えだけの問題） 
                lbl.Size = New System.Drawing.Size(50, 25)
                lbl.BackColor = Color.DarkGray
                lblnar.Add(lbl)
                myTabcontrol.Controls(folda).Controls.Add(lbl)
                ' Row number labels sit at x = 0, 5 pixels lower than the buttons of the same row.
                For j1 = 1 To colum_data - 1
                    hairetu4 = hairetu4 + 1

                    lbl2 = New Label()
                    lbl2.Name = "l" & hairetu4
                    lbl2.Text = j1
                    lbl2.Location = New System.Drawing.Point(0, 35 + 20 * (j1 - 1))
                    lbl2.Size = New System.Drawing.Size(20, 15)
                    lblnar.Add(lbl2)
                    lbl2.BackColor = Color.WhiteSmoke
                    myTabcontrol.Controls(folda).Controls.Add(lbl2)

                Next

                ' Rows are 20 pixels apart starting at y = 30, so row 3 is at y = 70. Each
                ' button's checkbox sits 10 pixels left of it and 5 pixels lower.
                For j1 = 1 To colum_data - 1
                    button = New Button()
                    Dim btnName_str As String
                    btnName_str = al_c(hairetu2) & j1
                    button.Name = btnName_str
                    button.Text = btnName_str
                    button.Location = New System.Drawing.Point((hairetu3 + 85 * (cc - 1)), 30 + 20 * (j1 - 1))
                    button.Size = New System.Drawing.Size(70, 20)
                    btnar.Add(button)

                    myTabcontrol.Controls(folda).Controls.Add(button)
                    ckbox = New CheckBox()
                    btnName_str = "ckb" & al_c(hairetu2) & j1
                    ckbox.Name = btnName_str
                    ckbox.Location = New System.Drawing.Point((hairetu3 - 10 + 85 * (cc - 1)), 35 + 20 * (j1 - 1))
                    ckbox.Size = New System.Drawing.Size(10, 12)
                    ckbnar.Add(ckbox)

                    myTabcontrol.Controls(folda).Controls.Add(ckbox)
                    ' Only the first row adds the header label, so each group gets exactly one
                    ' "llbl_" label showing its prefix.
                    If j1 = 1 Then
                        lbl3 = New Label()
                        lbl3.Name = "llbl_" & al_c(hairetu2)
                        lbl3.Text = al_c(hairetu2)
                        lbl3.Location = New System.Drawing.Point((hairetu3 - 10 + 85 * (cc - 1)), 5)
                        '表示するラベルの大きさを指定（見栄えだけの問題） 
                        lbl3.Size = New System.Drawing.Size(20, 15)
                        lbl3.BackColor = Color.WhiteSmoke
                        lblnar.Add(lbl3)
                        myTabcontrol.Controls(folda).Controls.Add(lbl3)
                    End If
                Next
                myTabcontrol.Controls(folda).Controls.Add(lbl)
                ' The sum button goes at y = 565, below the rows. It is named prefix & "_sum",
                ' which SumButton_Click parses back.
                button = New Button()
                Dim btnName_str2 As String
                btnName_str2 = al_c(hairetu2) & "_sum"
                button.Name = btnName_str2
                button.Text = btnName_str2
                button.Location = New System.Drawing.Point((hairetu3 + 85 * (cc - 1)), 565)
                button.Size = New System.Drawing.Size(70, 20)
                btnar.Add(button)
                myTabcontrol.Controls(folda).Controls.Add(button)
            Next cc
        Next j

    End Sub

    ''' <summary>
    ''' Adds a single button named "exe", captioned 初期化, at (100, 100) directly on the form; no
    ''' handler is attached here.
    ''' </summary>
    Sub control_make2()

        button = New Button()
        Dim btnName_str As String
        btnName_str = "exe"
        button.Name = btnName_str
        button.Text = "初期化"
        button.Location = New System.Drawing.Point(100, 100)
        button.Size = New System.Drawing.Size(60, 20)

        Me.Controls.Add(button)

    End Sub
    ''' <summary>
    ''' Cuts a two-character prefix to its first character when it contains any digit. "a1" from
    ''' button "a12" becomes "a", while "ab" from "ab12" stays "ab". The Integer i is converted to a
    ''' string for Contains.
    ''' </summary>
    Function alf_make(s As String)
        For i = 0 To 9
            If s.Contains(i) = True Then
                s = Mid(s, 1, 1)
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' Handles every record button. The name is split into a group prefix and a row: "ab12" gives
    ''' prefix "ab", index b = 28 and row 12.
    ''' </summary>
    Private Sub RecordButton_Click(sender As Object, e As EventArgs)
        PictureBox1.Enabled = True
        ck_auto_reverse.Update()
        Call button_name()
        cross = True
        Dim b As Integer
        Dim al As String
        al = CType(sender, Button).Name
        Dim al2 As String
        Dim num As Integer
        al2 = Mid(al, 1, 2)
        al2 = alf_make(al2)

        ' Only the first 80 prefixes are searched; if none matches, b stays 0.
        For k0 = 1 To 80
            If al_c(k0) = al2 Then
                b = k0
                Exit For
            End If
        Next k0
        double_exe = False
        ' The row is whatever follows the prefix, so a non-numeric remainder makes the conversion
        ' throw.
        num = CType(al.Substring(al2.Length(), al.Length() - al2.Length()), Integer)
        selected_x = b
        selected_y = num

        ' Shift only shows a message. Ctrl writes the data on the form, as it stands, only when the
        ' insertion slot already holds a position. Any other click clears the form and displays the
        ' clicked record.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            MsgBox("Shiftキーが押されています。")
        ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            MsgBox("Ctrlキーが押されています。")
            If halfway_pic_data(insert1, insert2) <> "" Then

                Call send_data()
                Call input_data()
                Call display_c()

            End If
        Else
            ' A plain click switches to output mode and shows the clicked slot name.
            mode_out2()
            input_mode = 0
            rd_output_mode.Checked = True
            lbl_now_button.Text = al2 & num

            ' input_mode is 0 when the stored position contains exactly 60 "-" characters, and -1
            ' otherwise.
            If CountChar(halfway_pic_data(selected_x, selected_y), "-") = 60 Then
                input_mode = 0
            Else
                input_mode = -1
            End If
            Call initialize()
            ' The caption becomes memo followed by kifu_count in brackets, replacing the slot
            ' name.
            CType(sender, Button).Text = memo(b, num) & "(" & kifu_count(b, num) & ")"
            pic_data = halfway_pic_data(b, num)
            ' An empty position resets the grid and skips all record loading.
            If pic_data = "" Then '空白データの場合
                Grid.Initialize()
                PictureBox1.Invalidate()
            Else
                Line_data = kifu_data(b, num)
                txt_kifu2.Text = rec(b, num)
                ' kifu_s records whether the move list begins with "f5".
                If Mid(Line_data, 1, 2) = "f5" Then
                    kifu_s = True
                Else
                    kifu_s = False
                End If
                error_num = 0
                ' The record is split into two-character moves: "f5d6c3" gives Max = 3 and
                ' O_Order(1..3) = "f5", "d6", "c3".
                Max = Len(Line_data) / 2
                For j = 1 To Max
                    O_Order(j) = Mid(Line_data, 1 + (j - 1) * 2, 2)
                Next j
                ' When colour clearing is on, the slot's mistake_num is zeroed, then written and
                ' reloaded so the display reflects it at once.
                If ck_color_clear.Checked Then
                    mistake_num(b, num) = 0
                    Call output_data()
                    Call input_data()
                    Call display_c()
                End If
                lbl_button_memo.Text = memo(b, num)
                Call analyze()
                Number = kifu_data_n(b, num)
                initial_color = initial_c(b, num)
                ' initial_c chooses the side to move: 1 gives Black, anything else gives White.
                ' move_p and lbl_intc change only when ck_show is checked.
                If initial_color = 1 Then
                    If ck_show.Checked Then
                        move_p = 1
                        lbl_intc.Text = "Black"
                    End If
                    Turn = CellStatus.Black
                Else
                    If ck_show.Checked Then
                        move_p = 2
                        lbl_intc.Text = "White"
                    End If
                    Turn = CellStatus.White
                End If
                PlayerColor = player_c(b, num)
                ' Board orientation: player colour 1 gives upside = True. Otherwise upside is True
                ' unless auto reverse is checked. Grid is rebuilt with that value before any
                ' position is loaded.
                If PlayerColor = 1 Then
                    upside = True
                    Grid = New ReverseGrid(upside)
                    rd_c_black.Checked = True
                    If ck_show.Checked = False Then
                        move_p = 1
                        lbl_c.Text = "Black"
                    End If

                Else

                    If ck_auto_reverse.Checked = False Then
                        upside = True
                    Else
                        upside = False
                    End If

                    Grid = New ReverseGrid(upside)
                    rd_c_white.Checked = True
                    If ck_show.Checked = False Then
                        move_p = 2
                        lbl_c.Text = "White"
                    End If
                End If

                ' With ck_show unchecked, the position is loaded and play begins with Start. With
                ' it checked, the form is reinitialised and the slot is reloaded with its
                ' orientation. Moves and colours are then recomputed from selected_x and
                ' selected_y, move numbers are shown and play begins with Start_3.
                If ck_show.Checked = False Then

                    Grid.Initialize(pic_data)
                    PictureBox1.Invalidate()
                    ' Line_data is replaced by rec here, so Start sees rec rather than the
                    ' kifu_data used to build O_Order above.
                    Line_data = rec(selected_x, selected_y)   '棋譜データに戻す
                    Number = kifu_data_n(b, num)
                    Start()

                Else

                    Call initialize()
                    rd_input_mode.Checked = False
                    rd_output_mode.Checked = True
                    selected_x = b
                    selected_y = num
                    pic_data = halfway_pic_data(selected_x, selected_y)

                    Grid.Initialize(pic_data, upside)
                    PictureBox1.Invalidate()
                    Line_data = rec(selected_x, selected_y)   '棋譜データに戻す
                    If Mid(Line_data, 1, 2) = "f5" Then
                        kifu_s = True
                    Else
                        kifu_s = False
                    End If
                    error_num = 0
                    Max = Len(Line_data) / 2
                    For j = 1 To Max
                        O_Order(j) = Mid(Line_data, 1 + (j - 1) * 2, 2)
                    Next j
                    Call analyze()

                    Number = kifu_data_n(b, num)
                    initial_color = initial_c(selected_x, selected_y)
                    If initial_color = 1 Then
                        move_p = 1
                        lbl_intc.Text = "Black"

                    Else
                        move_p = 2
                        lbl_intc.Text = "White"

                    End If
                    lbl_intc.Update()
                    PlayerColor = player_c(selected_x, selected_y)
                    If PlayerColor = 1 Then
                        lbl_c.Text = "Black"
                    Else
                        lbl_c.Text = "White"
                    End If
                    lbl_c.Update()
                    PlayerColor = player_c(selected_x, selected_y)

                    Grid.Initialize(pic_data)
                    PictureBox1.Invalidate()
                    Call number_show()

                    Start_3()

                End If
            End If
        End If
    End Sub
    '指定の文字数を数える
    Public Shared Function CountChar(s As String, c As Char) As Integer
        ' Counts occurrences by the length lost when every c is removed: "a-b--" with "-" gives 5
        ' - 2 = 3.
        Return s.Length - s.Replace(c.ToString(), "").Length
    End Function

    ''' <summary>
    ''' Marks the selected slot as the insertion point and enters input mode 2. Nothing further
    ''' happens when that slot holds no position.
    ''' </summary>
    Private Sub insert_exe_Click(sender As Object, e As EventArgs) Handles insert_exe.Click

        insert1 = selected_x
        insert2 = selected_y
        rd_input_mode.Checked = True
        input_mode = 2
        If halfway_pic_data(insert1, insert2) <> "" Then
            ' brock_out searches from the unchanged insertion point, before it may be moved on.
            brock_out()
            ' On the last row of a group, the insertion point wraps to row 1 of the next group;
            ' group 3 row colum_data - 1 becomes group 4 row 1.
            If insert2 = colum_data - 1 Then
                insert1 = insert1 + 1
                insert2 = 1
            End If


            ' Writes the data, reloads and redraws before the record text is shown and insertion
            ' starts with game_in2 and insert.
            Call output_data_i()
            Call input_data()
            Call display_c()
            txt_kifu2.Text = rec(selected_x, selected_y)
            file_exe3.Enabled = False
            game_in2()
            insert()
        End If


    End Sub
    ''' <summary>
    ''' Stores the first empty kifu_data slot found from (insert1, insert2), and from row 1 in the
    ''' later groups, in brock_end1 and brock_end2; if none is empty they keep their previous
    ''' values. input_data runs first so the search sees the stored data.
    ''' </summary>
    Sub brock_out()
        Dim kifu_brock As Boolean = False
        Dim hairetu1 As String
        Call input_data()
        For hairetu3 = insert1 To folda_data_no * folda_no
            For hairetu4 = If(hairetu3 = insert1, insert2, 1) To colum_data - 1 'insert2からcolum_data-1
                hairetu1 = kifu_data(hairetu3, hairetu4)
                If hairetu1 = "" Then
                    brock_end1 = hairetu3
                    brock_end2 = hairetu4
                    kifu_brock = True
                    Exit For
                End If
            Next hairetu4
            ' Exit For only leaves the row loop, so the flag is needed to stop the group loop as
            ' well.
            If kifu_brock = True Then
                Exit Sub
            End If
        Next hairetu3
    End Sub
    ''' <summary>
    ''' Toggles the mark of one record. The name "ckb" + prefix + row is split like the record
    ''' buttons. "ckbab7" takes "ab" from characters 4-5 and reads the row after "ckbab", giving 7.
    ''' "ckba12" takes "a1", which is cut to "a", giving row 12.
    ''' </summary>
    Private Sub RecordCheckBox_Click(sender As Object, e As EventArgs)
        Dim b As Integer
        Dim al As String
        Dim al2 As String
        Dim al3 As String
        Dim num As Integer

        al = CType(sender, CheckBox).Name
        al2 = Mid(al, 4, 2)
        al2 = alf_make(al2)


        For k0 = 1 To 80
            If al_c(k0) = al2 Then
                b = k0
                Exit For
            End If
        Next k0
        al3 = "ckb" & al2
        num = CType(al.Substring(al3.Length(), al.Length() - al3.Length()), Integer)
        selected_x = b
        selected_y = num
        ' ck holds "*" for a marked slot and an empty string otherwise; each click flips it.
        If ck(b, num) = "" Then
            ck(b, num) = "*"
        Else
            ck(b, num) = ""
        End If
        ' The change is written, reread and redrawn so the stored data and the form agree.
        Call output_data()
        Call input_data()
        Call display_c()

    End Sub
    ''' <summary>
    ''' Picks a random record of the clicked group and loads it much like a plain record-button
    ''' click.
    ''' </summary>
    Private Sub SumButton_Click(sender As Object, e As EventArgs)
        '棋譜をランダムに決める
        Dim b As Integer
        Dim c As Integer
        Dim o_data_hairetu As Integer
        Dim rnd_num As Integer
        Dim o_rows(colum_data) As Integer
        Call initialize()
        rd_output_mode.Checked = True
        rd_input_mode.Checked = False

        Dim al As String
        Dim al2 As String
        al = CType(sender, Button).Name
        ' The group prefix is the name before "_sum", so "ab_sum" gives "ab".
        al2 = Mid(al, 1, InStr(al, "_") - 1)
        For k0 = 1 To 80
            If al_c(k0) = al2 Then
                b = k0
                Exit For
            End If
        Next k0
        ' Row 16 is only a provisional selection. The caption set from kifu_count(b, 16) is
        ' replaced once a row is drawn.
        c = 16
        selected_x = b
        selected_y = c

        CType(sender, Button).Text = kifu_count(b, c)
        ' Candidates are the consecutive filled rows from row 1, as counted by get_select_no.
        select_data_no = get_select_no(b)
        selected_group_item = b
        o_data_hairetu = 0
        For k = 1 To select_data_no '選択可能のインデックス数を得る。
            ' Rows whose memo contains "!" are left out, and o_data and o_rows keep the rest
            ' packed from index 1. If rows 1 to 4 are filled and row 2 is marked, o_rows holds 1,
            ' 3, 4.
            If memo(selected_group_item, k).Contains("!") Then
            Else
                o_data_hairetu = o_data_hairetu + 1  '予備棋譜数を記録
                o_data(o_data_hairetu) = kifu_data(selected_group_item, k)
                o_rows(o_data_hairetu) = k
            End If

        Next
        '配列数からランダムに選択する
        '数値をrnd_numに代入

        Randomize()
        ' Rnd is in [0, 1), so rnd_num runs from 1 to o_data_hairetu; with 5 candidates, Rnd 0.99
        ' gives Int(5.95) = 5. With no candidates the result is 1, and row 0 is empty.
        rnd_num = Int(o_data_hairetu * Rnd() + 1)
        ' Maps the drawn candidate back to its real row number.
        c = o_rows(rnd_num)
        select_index = c
        selected_y = c
        CType(sender, Button).Text = memo(b, c) & "(" & kifu_count(b, c) & ")"

        pic_data = halfway_pic_data(b, c)
        If pic_data = "" Then '空白データの場合
            Grid.Initialize()
            PictureBox1.Invalidate()
        Else

            ' Uses the same orientation rule as RecordButton_Click. Here, though, the position is
            ' always loaded with the orientation, and the side to move is not assigned to Turn.
            PlayerColor = player_c(b, c)
            If PlayerColor = 1 Then
                upside = True
                Grid = New ReverseGrid(upside)
                If ck_show.Checked = False Then
                    move_p = 1
                    lbl_c.Text = "Black"
                End If
            Else

                If ck_auto_reverse.Checked Then
                    upside = False
                Else
                    upside = True
                End If
                Grid = New ReverseGrid(upside)
                If ck_show.Checked = False Then
                    move_p = 2
                    lbl_c.Text = "White"
                End If
            End If
            Grid.Initialize(pic_data, upside)
            PictureBox1.Invalidate()
            Line_data = rec(b, c)   '棋譜データに戻す
            If Mid(Line_data, 1, 2) = "f5" Then
                kifu_s = True
            Else
                kifu_s = False
            End If
            error_num = 0
            Max = Len(Line_data) / 2
            For j = 1 To Max
                O_Order(j) = Mid(Line_data, 1 + (j - 1) * 2, 2)
            Next j
            If ck_color_clear.Checked Then
                mistake_num(b, c) = 0
                Call output_data()
                Call input_data()
                Call display_c()
            End If
            Call analyze()
            Number = kifu_data_n(b, c)
            initial_color = initial_c(b, c)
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
            ' With ck_show unchecked, play begins with Start. With it checked, the position is
            ' reloaded without the orientation argument, move numbers are shown and play begins
            ' with Start_3.
            If ck_show.Checked = False Then

                Start()

            Else
                Grid.Initialize(pic_data)
                PictureBox1.Invalidate()
                Call number_show()
                Start_3()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts the filled kifu_data rows of group i2 from row 1 up to the first empty one, looking
    ''' at no more than 24 rows.
    ''' </summary>
    Function get_select_no(i2 As Integer)
        Dim k As Integer
        For k = 1 To 24


            If kifu_data(i2, k) = "" Then
                Exit For
            End If
        Next

        ' After an early exit, k is the empty row, so rows 1-5 filled gives 5. If all 24 are
        ' filled, the loop leaves k at 25 and the result is 24.
        Return k - 1

    End Function

End Class
