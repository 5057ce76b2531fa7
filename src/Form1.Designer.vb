Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Black_exe = New System.Windows.Forms.Button()
        Me.White_exe = New System.Windows.Forms.Button()
        Me.lbl_nm = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.ck_show = New System.Windows.Forms.CheckBox()
        Me.exe = New System.Windows.Forms.Button()
        Me.Color_clear_exe = New System.Windows.Forms.Button()
        Me.ck_color_clear = New System.Windows.Forms.CheckBox()
        Me.lbl_w_num = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_b_num = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ck_mode = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rd_s = New System.Windows.Forms.RadioButton()
        Me.rd_w = New System.Windows.Forms.RadioButton()
        Me.rd_b = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rd_black = New System.Windows.Forms.RadioButton()
        Me.rd_white = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rd_c_white = New System.Windows.Forms.RadioButton()
        Me.rd_c_black = New System.Windows.Forms.RadioButton()
        Me.start_exe = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_memo = New System.Windows.Forms.TextBox()
        Me.send_exe = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.back_exe = New System.Windows.Forms.Button()
        Me.forward_exe = New System.Windows.Forms.Button()
        Me.file_exe3 = New System.Windows.Forms.Button()
        Me.file_exe = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_kifu = New System.Windows.Forms.TextBox()
        Me.txt_pic = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SelectNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectPic = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectMovement = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rd_output_mode = New System.Windows.Forms.RadioButton()
        Me.rd_input_mode = New System.Windows.Forms.RadioButton()
        Me.reshow_pic = New System.Windows.Forms.Button()
        Me.txt_kifu2 = New System.Windows.Forms.TextBox()
        Me.Abst_exe = New System.Windows.Forms.Button()
        Me.insert_exe = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_now_button = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Comb_till = New System.Windows.Forms.ComboBox()
        Me.Comb_1 = New System.Windows.Forms.ComboBox()
        Me.Comb_2 = New System.Windows.Forms.ComboBox()
        Me.lbl_c = New System.Windows.Forms.Label()
        Me.lbl_intc = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ck_auto_reverse = New System.Windows.Forms.CheckBox()
        Me.lbl_button_memo = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(54, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(405, 398)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Black_exe
        '
        Me.Black_exe.Location = New System.Drawing.Point(1252, 577)
        Me.Black_exe.Name = "Black_exe"
        Me.Black_exe.Size = New System.Drawing.Size(75, 23)
        Me.Black_exe.TabIndex = 70
        Me.Black_exe.Text = "Black"
        Me.Black_exe.UseVisualStyleBackColor = True
        '
        'White_exe
        '
        Me.White_exe.Location = New System.Drawing.Point(1252, 609)
        Me.White_exe.Name = "White_exe"
        Me.White_exe.Size = New System.Drawing.Size(75, 23)
        Me.White_exe.TabIndex = 71
        Me.White_exe.Text = "White"
        Me.White_exe.UseVisualStyleBackColor = True
        '
        'lbl_nm
        '
        Me.lbl_nm.AutoSize = True
        Me.lbl_nm.Location = New System.Drawing.Point(426, 550)
        Me.lbl_nm.Name = "lbl_nm"
        Me.lbl_nm.Size = New System.Drawing.Size(11, 12)
        Me.lbl_nm.TabIndex = 79
        Me.lbl_nm.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(379, 550)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 80
        Me.Label4.Text = "Moving"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(1252, 211)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(65, 45)
        Me.TrackBar1.TabIndex = 68
        '
        'ck_show
        '
        Me.ck_show.AutoSize = True
        Me.ck_show.Location = New System.Drawing.Point(1252, 189)
        Me.ck_show.Name = "ck_show"
        Me.ck_show.Size = New System.Drawing.Size(51, 16)
        Me.ck_show.TabIndex = 67
        Me.ck_show.Text = "Show"
        Me.ck_show.UseVisualStyleBackColor = True
        '
        'exe
        '
        Me.exe.BackColor = System.Drawing.Color.Gainsboro
        Me.exe.Location = New System.Drawing.Point(1243, 96)
        Me.exe.Name = "exe"
        Me.exe.Size = New System.Drawing.Size(65, 23)
        Me.exe.TabIndex = 26
        Me.exe.Text = "初期化"
        Me.exe.UseVisualStyleBackColor = False
        '
        'Color_clear_exe
        '
        Me.Color_clear_exe.Location = New System.Drawing.Point(1257, 370)
        Me.Color_clear_exe.Name = "Color_clear_exe"
        Me.Color_clear_exe.Size = New System.Drawing.Size(75, 34)
        Me.Color_clear_exe.TabIndex = 82
        Me.Color_clear_exe.Text = "All Color Clear"
        Me.Color_clear_exe.UseVisualStyleBackColor = True
        '
        'ck_color_clear
        '
        Me.ck_color_clear.AutoSize = True
        Me.ck_color_clear.Location = New System.Drawing.Point(1260, 317)
        Me.ck_color_clear.Name = "ck_color_clear"
        Me.ck_color_clear.Size = New System.Drawing.Size(82, 16)
        Me.ck_color_clear.TabIndex = 83
        Me.ck_color_clear.Text = "Color Clear"
        Me.ck_color_clear.UseVisualStyleBackColor = True
        '
        'lbl_w_num
        '
        Me.lbl_w_num.AutoSize = True
        Me.lbl_w_num.Location = New System.Drawing.Point(499, 550)
        Me.lbl_w_num.Name = "lbl_w_num"
        Me.lbl_w_num.Size = New System.Drawing.Size(11, 12)
        Me.lbl_w_num.TabIndex = 87
        Me.lbl_w_num.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(479, 550)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 12)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "W"
        '
        'lbl_b_num
        '
        Me.lbl_b_num.AutoSize = True
        Me.lbl_b_num.Location = New System.Drawing.Point(462, 550)
        Me.lbl_b_num.Name = "lbl_b_num"
        Me.lbl_b_num.Size = New System.Drawing.Size(11, 12)
        Me.lbl_b_num.TabIndex = 85
        Me.lbl_b_num.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(443, 550)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 12)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "B"
        '
        'ck_mode
        '
        Me.ck_mode.AutoSize = True
        Me.ck_mode.Checked = True
        Me.ck_mode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ck_mode.Location = New System.Drawing.Point(10, 568)
        Me.ck_mode.Name = "ck_mode"
        Me.ck_mode.Size = New System.Drawing.Size(72, 16)
        Me.ck_mode.TabIndex = 93
        Me.ck_mode.Text = "Set Mode"
        Me.ck_mode.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rd_s)
        Me.GroupBox1.Controls.Add(Me.rd_w)
        Me.GroupBox1.Controls.Add(Me.rd_b)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 591)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 83)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Setup"
        '
        'rd_s
        '
        Me.rd_s.AutoSize = True
        Me.rd_s.Location = New System.Drawing.Point(7, 63)
        Me.rd_s.Name = "rd_s"
        Me.rd_s.Size = New System.Drawing.Size(52, 16)
        Me.rd_s.TabIndex = 2
        Me.rd_s.TabStop = True
        Me.rd_s.Text = "Blank"
        Me.rd_s.UseVisualStyleBackColor = True
        '
        'rd_w
        '
        Me.rd_w.AutoSize = True
        Me.rd_w.Location = New System.Drawing.Point(6, 41)
        Me.rd_w.Name = "rd_w"
        Me.rd_w.Size = New System.Drawing.Size(78, 16)
        Me.rd_w.TabIndex = 1
        Me.rd_w.TabStop = True
        Me.rd_w.Text = "White Disc"
        Me.rd_w.UseVisualStyleBackColor = True
        '
        'rd_b
        '
        Me.rd_b.AutoSize = True
        Me.rd_b.Checked = True
        Me.rd_b.Location = New System.Drawing.Point(6, 18)
        Me.rd_b.Name = "rd_b"
        Me.rd_b.Size = New System.Drawing.Size(75, 16)
        Me.rd_b.TabIndex = 0
        Me.rd_b.TabStop = True
        Me.rd_b.Text = "BlackDisc"
        Me.rd_b.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rd_black)
        Me.GroupBox2.Controls.Add(Me.rd_white)
        Me.GroupBox2.Location = New System.Drawing.Point(114, 602)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(78, 66)
        Me.GroupBox2.TabIndex = 95
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Play"
        '
        'rd_black
        '
        Me.rd_black.AutoSize = True
        Me.rd_black.Checked = True
        Me.rd_black.Location = New System.Drawing.Point(13, 18)
        Me.rd_black.Name = "rd_black"
        Me.rd_black.Size = New System.Drawing.Size(52, 16)
        Me.rd_black.TabIndex = 6
        Me.rd_black.TabStop = True
        Me.rd_black.Text = "Black"
        Me.rd_black.UseVisualStyleBackColor = True
        '
        'rd_white
        '
        Me.rd_white.AutoSize = True
        Me.rd_white.Location = New System.Drawing.Point(14, 40)
        Me.rd_white.Name = "rd_white"
        Me.rd_white.Size = New System.Drawing.Size(51, 16)
        Me.rd_white.TabIndex = 7
        Me.rd_white.Text = "White"
        Me.rd_white.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rd_c_white)
        Me.GroupBox3.Controls.Add(Me.rd_c_black)
        Me.GroupBox3.Location = New System.Drawing.Point(202, 591)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(70, 77)
        Me.GroupBox3.TabIndex = 96
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Your Color"
        '
        'rd_c_white
        '
        Me.rd_c_white.AutoSize = True
        Me.rd_c_white.Location = New System.Drawing.Point(13, 51)
        Me.rd_c_white.Name = "rd_c_white"
        Me.rd_c_white.Size = New System.Drawing.Size(51, 16)
        Me.rd_c_white.TabIndex = 1
        Me.rd_c_white.TabStop = True
        Me.rd_c_white.Text = "White"
        Me.rd_c_white.UseVisualStyleBackColor = True
        '
        'rd_c_black
        '
        Me.rd_c_black.AutoSize = True
        Me.rd_c_black.Location = New System.Drawing.Point(12, 29)
        Me.rd_c_black.Name = "rd_c_black"
        Me.rd_c_black.Size = New System.Drawing.Size(52, 16)
        Me.rd_c_black.TabIndex = 0
        Me.rd_c_black.TabStop = True
        Me.rd_c_black.Text = "Black"
        Me.rd_c_black.UseVisualStyleBackColor = True
        '
        'start_exe
        '
        Me.start_exe.Location = New System.Drawing.Point(284, 624)
        Me.start_exe.Name = "start_exe"
        Me.start_exe.Size = New System.Drawing.Size(75, 23)
        Me.start_exe.TabIndex = 97
        Me.start_exe.Text = "Start"
        Me.start_exe.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(282, 550)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Memo"
        '
        'txt_memo
        '
        Me.txt_memo.Location = New System.Drawing.Point(282, 565)
        Me.txt_memo.Multiline = True
        Me.txt_memo.Name = "txt_memo"
        Me.txt_memo.Size = New System.Drawing.Size(93, 53)
        Me.txt_memo.TabIndex = 109
        '
        'send_exe
        '
        Me.send_exe.Location = New System.Drawing.Point(395, 606)
        Me.send_exe.Name = "send_exe"
        Me.send_exe.Size = New System.Drawing.Size(78, 23)
        Me.send_exe.TabIndex = 108
        Me.send_exe.Text = "Send data"
        Me.send_exe.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 511)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 12)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Move record"
        '
        'back_exe
        '
        Me.back_exe.Location = New System.Drawing.Point(129, 547)
        Me.back_exe.Name = "back_exe"
        Me.back_exe.Size = New System.Drawing.Size(34, 23)
        Me.back_exe.TabIndex = 106
        Me.back_exe.Text = "<"
        Me.back_exe.UseVisualStyleBackColor = True
        '
        'forward_exe
        '
        Me.forward_exe.Location = New System.Drawing.Point(176, 547)
        Me.forward_exe.Name = "forward_exe"
        Me.forward_exe.Size = New System.Drawing.Size(33, 23)
        Me.forward_exe.TabIndex = 105
        Me.forward_exe.Text = ">"
        Me.forward_exe.UseVisualStyleBackColor = True
        '
        'file_exe3
        '
        Me.file_exe3.Location = New System.Drawing.Point(64, 547)
        Me.file_exe3.Name = "file_exe3"
        Me.file_exe3.Size = New System.Drawing.Size(59, 23)
        Me.file_exe3.TabIndex = 104
        Me.file_exe3.Text = "Game in"
        Me.file_exe3.UseVisualStyleBackColor = True
        '
        'file_exe
        '
        Me.file_exe.Location = New System.Drawing.Point(215, 545)
        Me.file_exe.Name = "file_exe"
        Me.file_exe.Size = New System.Drawing.Size(60, 28)
        Me.file_exe.TabIndex = 102
        Me.file_exe.Text = "wz.text"
        Me.file_exe.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 462)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 12)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = "Initial Move"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(2, 440)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 12)
        Me.Label9.TabIndex = 100
        Me.Label9.Text = "Pic."
        '
        'txt_kifu
        '
        Me.txt_kifu.Location = New System.Drawing.Point(76, 453)
        Me.txt_kifu.Multiline = True
        Me.txt_kifu.Name = "txt_kifu"
        Me.txt_kifu.Size = New System.Drawing.Size(417, 38)
        Me.txt_kifu.TabIndex = 99
        '
        'txt_pic
        '
        Me.txt_pic.Location = New System.Drawing.Point(31, 429)
        Me.txt_pic.Name = "txt_pic"
        Me.txt_pic.Size = New System.Drawing.Size(469, 19)
        Me.txt_pic.TabIndex = 98
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectNew, Me.SelectPic, Me.SelectMovement, Me.SelectRecord})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1350, 24)
        Me.MenuStrip1.TabIndex = 111
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SelectNew
        '
        Me.SelectNew.Name = "SelectNew"
        Me.SelectNew.Size = New System.Drawing.Size(43, 20)
        Me.SelectNew.Text = "New"
        '
        'SelectPic
        '
        Me.SelectPic.Name = "SelectPic"
        Me.SelectPic.Size = New System.Drawing.Size(72, 20)
        Me.SelectPic.Text = "Select Pic."
        '
        'SelectMovement
        '
        Me.SelectMovement.Name = "SelectMovement"
        Me.SelectMovement.Size = New System.Drawing.Size(110, 20)
        Me.SelectMovement.Text = "Select Movement"
        '
        'SelectRecord
        '
        Me.SelectRecord.Name = "SelectRecord"
        Me.SelectRecord.Size = New System.Drawing.Size(90, 20)
        Me.SelectRecord.Text = "Select Record"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rd_output_mode)
        Me.GroupBox4.Controls.Add(Me.rd_input_mode)
        Me.GroupBox4.Location = New System.Drawing.Point(1229, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(102, 63)
        Me.GroupBox4.TabIndex = 112
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Mode"
        '
        'rd_output_mode
        '
        Me.rd_output_mode.AutoSize = True
        Me.rd_output_mode.Checked = True
        Me.rd_output_mode.Location = New System.Drawing.Point(6, 40)
        Me.rd_output_mode.Name = "rd_output_mode"
        Me.rd_output_mode.Size = New System.Drawing.Size(88, 16)
        Me.rd_output_mode.TabIndex = 1
        Me.rd_output_mode.TabStop = True
        Me.rd_output_mode.Text = "Output Mode"
        Me.rd_output_mode.UseVisualStyleBackColor = True
        '
        'rd_input_mode
        '
        Me.rd_input_mode.AutoSize = True
        Me.rd_input_mode.Location = New System.Drawing.Point(3, 18)
        Me.rd_input_mode.Name = "rd_input_mode"
        Me.rd_input_mode.Size = New System.Drawing.Size(79, 16)
        Me.rd_input_mode.TabIndex = 0
        Me.rd_input_mode.Text = "Input Mode"
        Me.rd_input_mode.UseVisualStyleBackColor = True
        '
        'reshow_pic
        '
        Me.reshow_pic.Location = New System.Drawing.Point(284, 651)
        Me.reshow_pic.Name = "reshow_pic"
        Me.reshow_pic.Size = New System.Drawing.Size(75, 23)
        Me.reshow_pic.TabIndex = 113
        Me.reshow_pic.Text = "ReSow Pic."
        Me.reshow_pic.UseVisualStyleBackColor = True
        '
        'txt_kifu2
        '
        Me.txt_kifu2.Location = New System.Drawing.Point(76, 497)
        Me.txt_kifu2.Multiline = True
        Me.txt_kifu2.Name = "txt_kifu2"
        Me.txt_kifu2.Size = New System.Drawing.Size(417, 44)
        Me.txt_kifu2.TabIndex = 114
        '
        'Abst_exe
        '
        Me.Abst_exe.Location = New System.Drawing.Point(1252, 638)
        Me.Abst_exe.Name = "Abst_exe"
        Me.Abst_exe.Size = New System.Drawing.Size(73, 24)
        Me.Abst_exe.TabIndex = 115
        Me.Abst_exe.Text = "Abst"
        Me.Abst_exe.UseVisualStyleBackColor = True
        '
        'insert_exe
        '
        Me.insert_exe.Location = New System.Drawing.Point(1246, 160)
        Me.insert_exe.Name = "insert_exe"
        Me.insert_exe.Size = New System.Drawing.Size(65, 23)
        Me.insert_exe.TabIndex = 116
        Me.insert_exe.Text = "Insert"
        Me.insert_exe.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(1250, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 117
        Me.Label10.Text = "Now Button"
        '
        'lbl_now_button
        '
        Me.lbl_now_button.AutoSize = True
        Me.lbl_now_button.Location = New System.Drawing.Point(1255, 145)
        Me.lbl_now_button.Name = "lbl_now_button"
        Me.lbl_now_button.Size = New System.Drawing.Size(42, 12)
        Me.lbl_now_button.TabIndex = 118
        Me.lbl_now_button.Text = "nothing"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1250, 291)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 12)
        Me.Label11.TabIndex = 120
        Me.Label11.Text = "Till"
        '
        'Comb_till
        '
        Me.Comb_till.FormattingEnabled = True
        Me.Comb_till.Location = New System.Drawing.Point(1289, 291)
        Me.Comb_till.Name = "Comb_till"
        Me.Comb_till.Size = New System.Drawing.Size(38, 20)
        Me.Comb_till.TabIndex = 119
        '
        'Comb_1
        '
        Me.Comb_1.FormattingEnabled = True
        Me.Comb_1.Location = New System.Drawing.Point(382, 580)
        Me.Comb_1.Name = "Comb_1"
        Me.Comb_1.Size = New System.Drawing.Size(55, 20)
        Me.Comb_1.TabIndex = 121
        '
        'Comb_2
        '
        Me.Comb_2.FormattingEnabled = True
        Me.Comb_2.Location = New System.Drawing.Point(445, 580)
        Me.Comb_2.Name = "Comb_2"
        Me.Comb_2.Size = New System.Drawing.Size(55, 20)
        Me.Comb_2.TabIndex = 122
        '
        'lbl_c
        '
        Me.lbl_c.AutoSize = True
        Me.lbl_c.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_c.Location = New System.Drawing.Point(1256, 503)
        Me.lbl_c.Name = "lbl_c"
        Me.lbl_c.Size = New System.Drawing.Size(84, 21)
        Me.lbl_c.TabIndex = 126
        Me.lbl_c.Text = "Nothing"
        '
        'lbl_intc
        '
        Me.lbl_intc.AutoSize = True
        Me.lbl_intc.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_intc.Location = New System.Drawing.Point(1258, 453)
        Me.lbl_intc.Name = "lbl_intc"
        Me.lbl_intc.Size = New System.Drawing.Size(84, 21)
        Me.lbl_intc.TabIndex = 125
        Me.lbl_intc.Text = "Nothing"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(1248, 476)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 21)
        Me.Label13.TabIndex = 124
        Me.Label13.Text = "Your color"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(1239, 431)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 21)
        Me.Label14.TabIndex = 123
        Me.Label14.Text = "Initial Color"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(1263, 345)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 12)
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "! is pink"
        '
        'ck_auto_reverse
        '
        Me.ck_auto_reverse.AutoSize = True
        Me.ck_auto_reverse.Checked = True
        Me.ck_auto_reverse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ck_auto_reverse.Location = New System.Drawing.Point(1252, 545)
        Me.ck_auto_reverse.Name = "ck_auto_reverse"
        Me.ck_auto_reverse.Size = New System.Drawing.Size(94, 16)
        Me.ck_auto_reverse.TabIndex = 128
        Me.ck_auto_reverse.Text = "Auto Reverse"
        Me.ck_auto_reverse.UseVisualStyleBackColor = True
        '
        'lbl_button_memo
        '
        Me.lbl_button_memo.AutoSize = True
        Me.lbl_button_memo.Location = New System.Drawing.Point(530, 656)
        Me.lbl_button_memo.Name = "lbl_button_memo"
        Me.lbl_button_memo.Size = New System.Drawing.Size(73, 12)
        Me.lbl_button_memo.TabIndex = 129
        Me.lbl_button_memo.Text = "Button_memo"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(609, 663)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(633, 19)
        Me.TextBox1.TabIndex = 130
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1350, 680)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lbl_button_memo)
        Me.Controls.Add(Me.ck_auto_reverse)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_c)
        Me.Controls.Add(Me.lbl_intc)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Comb_2)
        Me.Controls.Add(Me.Comb_1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Comb_till)
        Me.Controls.Add(Me.lbl_now_button)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.insert_exe)
        Me.Controls.Add(Me.Abst_exe)
        Me.Controls.Add(Me.txt_kifu2)
        Me.Controls.Add(Me.reshow_pic)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_memo)
        Me.Controls.Add(Me.send_exe)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.back_exe)
        Me.Controls.Add(Me.forward_exe)
        Me.Controls.Add(Me.file_exe3)
        Me.Controls.Add(Me.file_exe)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_kifu)
        Me.Controls.Add(Me.txt_pic)
        Me.Controls.Add(Me.start_exe)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ck_mode)
        Me.Controls.Add(Me.lbl_w_num)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl_b_num)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ck_color_clear)
        Me.Controls.Add(Me.Color_clear_exe)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_nm)
        Me.Controls.Add(Me.White_exe)
        Me.Controls.Add(Me.Black_exe)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.ck_show)
        Me.Controls.Add(Me.exe)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
