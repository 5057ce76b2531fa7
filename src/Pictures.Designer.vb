<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pictures
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_file_name = New System.Windows.Forms.Label()
        Me.Clear_exe = New System.Windows.Forms.Button()
        Me.ck_color = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txt_ans = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_file_name
        '
        Me.lbl_file_name.AutoSize = True
        Me.lbl_file_name.Location = New System.Drawing.Point(23, 363)
        Me.lbl_file_name.Name = "lbl_file_name"
        Me.lbl_file_name.Size = New System.Drawing.Size(55, 12)
        Me.lbl_file_name.TabIndex = 19
        Me.lbl_file_name.Text = "File_name"
        '
        'Clear_exe
        '
        Me.Clear_exe.Location = New System.Drawing.Point(23, 319)
        Me.Clear_exe.Name = "Clear_exe"
        Me.Clear_exe.Size = New System.Drawing.Size(75, 23)
        Me.Clear_exe.TabIndex = 18
        Me.Clear_exe.Text = "Clear"
        Me.Clear_exe.UseVisualStyleBackColor = True
        '
        'ck_color
        '
        Me.ck_color.Checked = True
        Me.ck_color.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ck_color.Location = New System.Drawing.Point(183, 327)
        Me.ck_color.Name = "ck_color"
        Me.ck_color.Size = New System.Drawing.Size(51, 16)
        Me.ck_color.TabIndex = 17
        Me.ck_color.Text = "Color"
        Me.ck_color.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.Highlight
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(264, 268)
        Me.PictureBox2.TabIndex = 16
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PictureBox1.Location = New System.Drawing.Point(282, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(984, 767)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'txt_ans
        '
        Me.txt_ans.Location = New System.Drawing.Point(39, 785)
        Me.txt_ans.Name = "txt_ans"
        Me.txt_ans.Size = New System.Drawing.Size(620, 19)
        Me.txt_ans.TabIndex = 22
        '
        'Pictures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1291, 811)
        Me.Controls.Add(Me.txt_ans)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbl_file_name)
        Me.Controls.Add(Me.Clear_exe)
        Me.Controls.Add(Me.ck_color)
        Me.Controls.Add(Me.PictureBox2)
        Me.Name = "Pictures"
        Me.Text = "Pictures"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_file_name As System.Windows.Forms.Label
    Friend WithEvents Clear_exe As System.Windows.Forms.Button
    Friend WithEvents ck_color As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txt_ans As System.Windows.Forms.TextBox
End Class
