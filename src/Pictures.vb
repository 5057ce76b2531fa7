' Reads an 8 by 8 pattern from part of an image and turns it into a text answer. An image file
' dropped on PictureBox1 is loaded. MouseDown and MouseMove track a left-button drag through sPos
' and ePos. MouseUp then samples the marked rectangle cell by cell, classes each cell as dark,
' middle or bright, and writes one character per cell plus a parity character. The string goes to
' txt_ans, whose change raises AnswerChanged, and to the clipboard, while PictureBox2 shows the
' cropped area. clear must run before each reading because the answer is built by appending.
Imports System.IO
Imports System.Drawing.Drawing2D


Public Class Pictures


    ' マウスの開始位置と終了位置
    Private sPos, ePos As MouseEventArgs
    Private sel_width As Integer
    Private sel_height As Integer
    Private ans(8, 8) As Integer
    Dim str_ans As String = ""
    Dim code_path As String
    Private fileNames() As String

    Public Event AnswerChanged As EventHandler(Of AnswerChangedEventArgs)
    ''' <summary>
    ''' Carries the current text of txt_ans to AnswerChanged handlers, including an empty text when
    ''' the box is cleared.
    ''' </summary>
    Public Class AnswerChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal answer As String)
            _answer = answer
        End Sub
        Private _answer As String
        Public ReadOnly Property Answer() As String
            Get
                Return _answer
            End Get
        End Property
    End Class


    Private Sub Pictures_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Refresh()
        PictureBox2.Refresh()
        ' This size holds only until an image is loaded, when AutoSize mode sizes the box to the
        ' image.
        PictureBox1.ClientSize = New Size(70000, 6000)
        PictureBox1.AllowDrop = True
    End Sub

    Private Sub PictureBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragEnter

        ' Only the first dropped path is used, and the image loads as soon as the drag enters.
        ' Anything but files is refused.
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Return
        e.Effect = DragDropEffects.Copy
        fileNames = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        ', ファイルのパスが複数取れる
        With PictureBox1
            .SizeMode = PictureBoxSizeMode.AutoSize
            .Image = CreateImage(fileNames(0))
        End With

        lbl_file_name.Text = fileNames(0)
        lbl_file_name.Update()

    End Sub
    ''' <summary>
    ''' Callers get an image that keeps no hold on the file, so the file can be moved or rewritten
    ''' while the image is shown.
    ''' </summary>
    Public Shared Function CreateImage(ByVal filename As String) As Image
        'ファイルストリームの作成
        Dim fs As New System.IO.FileStream(
            filename, System.IO.FileMode.Open,
            System.IO.FileAccess.Read)
        'Imageオブジェクトを作成
        ' A copy, which does not need the stream once it is closed.
        Dim img As Image = New Bitmap(Image.FromStream(fs))
        'ファイルを閉じる
        fs.Close()

        Return img
    End Function

    ''' <summary>
    ''' DragDrop is raised only when DragEnter set the Copy effect, so the data is a file list.
    ''' Image.FromFile keeps the file open for as long as that image lives.
    ''' </summary>
    Private Sub PictureBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragDrop
        Dim fileNames() As String
        ' ドロップされたファイルのパスを取得する
        fileNames = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        ', ファイルのパスが複数取れる
        all_clear()
        With PictureBox1
            .SizeMode = PictureBoxSizeMode.AutoSize
            ' PictureBox にドロップしたファイルを読み込む
            .Image = Image.FromFile(fileNames(0))
        End With

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles PictureBox1.MouseDown
        ' ePos is reset too, so a click without a drag gives a zero-size selection, which MouseUp
        ' ignores.
        If e.Button = MouseButtons.Left Then
            ' ドラッグ開始位置の記録
            sPos = e
            ePos = e
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles PictureBox1.MouseMove

        '範囲描画
        If Not e.Button = MouseButtons.Left Then Return

        ' Drawing goes straight onto the control and is wiped by the Refresh below, which repaints
        ' the image before each new rectangle.
        Dim g As Graphics = PictureBox1.CreateGraphics()
        Dim p As Pen = New Pen(Color.Black, 1.0F)

        ' 破線も可能
        p.DashStyle = DashStyle.Dash

        ' 現在の範囲を一度消す
        PictureBox1.Refresh()

        '長方形の描画
        g.DrawRectangle(p, sPos.X, sPos.Y, (ePos.X - sPos.X), (ePos.Y - sPos.Y))

        ' The rectangle just drawn ends at the previous position; the new position is kept for the
        ' next move and for MouseUp.
        ePos = e

        g.Dispose()
        p.Dispose()


    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
         Handles PictureBox1.MouseUp
        ' str_ans is built by appending, so without this a second selection would add its
        ' characters to the first answer.
        clear()

        ' パラメータ値オーバーフローエラー防止(左クリック以外ならマウスアップイベントから抜ける)
        ' Without an image there is nothing to read.
        If Not e.Button = MouseButtons.Left OrElse PictureBox1.Image Is Nothing Then
            Return
        End If
        ' A drag that ends past the image is cut at its edge, so every sample lies on the image.
        ePos = New MouseEventArgs(ePos.Button, ePos.Clicks, Math.Min(ePos.X, PictureBox1.Image.Width),
                                  Math.Min(ePos.Y, PictureBox1.Image.Height), ePos.Delta)

        ' Repaints the image to erase the last move rectangle before the final one is drawn.
        PictureBox1.Refresh()

        Dim g As Graphics = PictureBox1.CreateGraphics()
        Dim p As Pen = New Pen(Color.Black, 1.0F)

        ' 破線も可能
        p.DashStyle = DashStyle.Dash

        ' 矩形を描画
        g.DrawRectangle(p, sPos.X, sPos.Y, (ePos.X - sPos.X), (ePos.Y - sPos.Y))
        g.Dispose()
        p.Dispose()
        ' Source rectangle for the crop that is drawn into PictureBox2 after the reading.
        Dim rc As Rectangle = New Rectangle(sPos.X, sPos.Y, (ePos.X - sPos.X), (ePos.Y - sPos.Y))

        Dim result As Boolean
        ' A selection under 2 pixels in either direction ends here with the answer left empty.
        ' This includes any drag up or to the left, where the width or height is negative.
        result = ((ePos.X - sPos.X) < 2 Or (ePos.Y - sPos.Y) < 2)

        If result Then
            Exit Sub
        End If

        ' 元画像から選択範囲を切り出す
        Dim img As Bitmap = New Bitmap(PictureBox1.Image)
        Dim gc As Graphics
        With PictureBox2
            ' Blank until the crop is drawn into it near the end of this method.
            .Image = New Bitmap((ePos.X - sPos.X), (ePos.Y - sPos.Y))
            .SizeMode = PictureBoxSizeMode.AutoSize

            gc = Graphics.FromImage(.Image)
            sel_width = (ePos.X - sPos.X)
            sel_height = (ePos.Y - sPos.Y)

            Dim dx As Integer
            Dim dy As Integer
            Dim Dd As Integer
            ' The selection is split into 8 columns of dx pixels and 8 rows of dy pixels. Color
            ' mode uses square cells of the smaller size Dd, sampled D2 in from each cell corner.
            ' For a 160 by 120 selection, dx is 20, dy 15, Dd 15 and D2 7, so column 8 is sampled
            ' 112 pixels right of sPos.
            dx = Int(sel_width / 8)
            dy = Int(sel_height / 8)

            If dx >= dy Then
                Dd = dy
            Else
                Dd = dx
            End If
            Dim D2 As Double = Int(Dd / 2)

            Dim i As Integer
            Dim ii As Integer
            Dim n As Integer
            Dim point As Integer()
            ' Indexes 1 to 64 are used, one per cell in row-major order. point is sorted later,
            ' while aans keeps each value by column and row.
            point = New Integer(64) {}
            Dim aans As Integer(,)
            aans = New Integer(8, 8) {}
            n = 0

            If ck_color.Checked Then

                Dim red As Integer
                Dim blue As Integer
                Dim green As Integer
                Dim x As Integer
                Dim y As Integer
                Dim cc As Color

                Dim kk As Integer
                Dim ll As Integer
                kk = 1
                Do
                    ll = 1
                    Do
                        n = n + 1
                        x = sPos.X + (Dd * (ll - 1)) + D2
                        y = sPos.Y + (Dd * (kk - 1)) + D2
                        cc = img.GetPixel(x, y)
                        green = cc.G
                        blue = cc.B
                        red = cc.R
                        ' In color mode each cell value is one pixel's R+G+B, from 0 to 765.
                        point(n) = green + blue + red
                        aans(ll, kk) = point(n)
                        ll = ll + 1
                    Loop Until ll > 8

                    kk = kk + 1
                Loop Until kk > 8

            Else
                Dim kk As Integer
                Dim ll As Integer
                kk = 1
                Do
                    ll = 1
                    Do
                        n = n + 1
                        Dim x1 As Integer
                        Dim x2 As Single
                        Dim y1 As Integer
                        Dim y2 As Single
                        Dim x3 As Integer
                        Dim y3 As Integer

                        ' Gray mode sums a block of each cell instead of one pixel, starting a
                        ' fifth of the cell in and running three fifths across. With dx 20, x2 is
                        ' 4, so columns x1+4 to x1+15 are added, 12 in all.
                        x1 = sPos.X + (dx * (ll - 1))
                        y1 = sPos.Y + (dy * (kk - 1))

                        x2 = dx / 5
                        y2 = dy / 5

                        x3 = x1 + Int(x2)
                        y3 = y1 + Int(y2)

                        Dim ii2 As Single
                        Dim red As Integer
                        Dim blue As Integer
                        Dim green As Integer
                        Dim x As Integer
                        Dim y As Integer
                        Dim cc As Color
                        For ii2 = 1 To Int(x2 * 3)
                            Dim yy2 As Single
                            For yy2 = 1 To Int(y2 * 3)
                                x = x3 + ii2 - (1)
                                y = y3 + yy2 - (1)

                                cc = img.GetPixel(x, y)
                                green = cc.G
                                blue = cc.B
                                red = cc.R
                                point(n) = point(n) + (green + blue + red)
                                ' Sums start from zero because both arrays are new, and aans holds
                                ' the full sum after the last pixel.
                                aans(ll, kk) = point(n)

                            Next yy2

                        Next ii2

                        ll = ll + 1
                    Loop Until ll > 8
                    kk = kk + 1

                Loop Until kk > 8
            End If

            n = 0

            ii = 1
            Do
                For i = 1 To 8
                    n = n + 1
                Next
                ii = ii + 1
            Loop Until ii > 8

            Dim k As Integer
            Dim j As Integer
            Dim i1 As Integer
            Dim i2 As Integer

            ' Sorts point ascending, so point(1) is the darkest cell and point(64) the brightest.
            k = 1
            Do
                j = k + 1
                Do
                    If point(k) > point(j) Then
                        i1 = point(k)
                        point(k) = point(j)
                        point(j) = i1
                    End If
                    j = j + 1
                Loop Until j > 64
                k = k + 1
            Loop Until k > 63

            Dim Max As Integer
            Dim min As Integer
            Dim i3 As Integer
            Max = point(64)
            min = point(1)

            Dim juu As Integer()
            juu = New Integer(64) {}
            k = 1
            Do
                ' Since min <= point(k) <= Max, this equals |Max + min - 2*point(k)|, twice the
                ' distance from the midpoint. With min 100 and Max 700, a value of 400 gives 0 and
                ' a value of 100 gives 600.
                juu(k) = System.Math.Abs(System.Math.Abs(Max - point(k)) - System.Math.Abs(point(k) - min))
                k = k + 1
            Loop Until k > 64

            k = 1


            ' Sorts by that distance, moving point along with juu, so point(1) ends as the sample
            ' nearest the midpoint.
            Do
                j = k + 1
                Do
                    If juu(k) > juu(j) Then
                        i1 = juu(k)
                        juu(k) = juu(j)
                        juu(j) = i1
                        i1 = point(k)
                        point(k) = point(j)
                        point(j) = i1
                    End If
                    j = j + 1
                Loop Until j > 64

                k = k + 1

            Loop Until k > 63


            Dim idou As Integer
            ' i3 is the middle reference used with min and Max to class every cell.
            i3 = point(1)

            idou = 0

            Dim tenmoku As Boolean


            i2 = 1
            ' Walks rows i2 and, within each row, columns i1, so characters run left to right, top
            ' to bottom.
            Do
                i1 = 1
                Do
                    Dim to_mid As Integer
                    Dim to_max As Integer
                    Dim to_min As Integer

                    to_mid = System.Math.Abs(i3 - aans(i1, i2))
                    to_max = System.Math.Abs(aans(i1, i2) - Max)
                    to_min = System.Math.Abs(aans(i1, i2) - min)

                    ' Dark cells give * in both modes, and a tie with the middle goes on to the
                    ' next test. In color mode bright gives O and middle gives -, in gray mode the
                    ' other way round, and only - is counted in idou. With min 100, Max 700 and i3
                    ' 400, a value of 240 is 140 from min and 160 from i3, so it gives *; 560 is
                    ' 140 from Max, so in color mode it gives O.
                    If to_min < to_mid Then
                        str_ans &= "*"
                    ElseIf to_max < to_mid Then
                        If ck_color.Checked Then
                            str_ans &= "O"
                        Else
                            str_ans &= "-"
                            idou = idou + 1
                        End If
                    Else
                        If ck_color.Checked Then
                            str_ans &= "-"
                            idou = idou + 1
                        Else
                            str_ans &= "O"
                        End If
                    End If

                    i1 = i1 + 1
                Loop Until i1 > 8

                i2 = i2 + 1
            Loop Until i2 > 8

            ' True when idou is even, which adds * as the 65th character; an odd count, such as 7
            ' cells of -, adds O.
            tenmoku = (idou / 2 = Int(idou / 2))

            If tenmoku Then
                str_ans &= "*"
            Else
                str_ans &= "O"
            End If

            ' Setting the text raises TextChanged and so AnswerChanged with the new answer.
            txt_ans.Text = str_ans
            txt_ans.Update()

        End With


        Clipboard.SetText(str_ans)


        ' Copies the selected area of the image to the top-left corner of PictureBox2's bitmap.
        gc.DrawImage(img, 0, 0, rc, GraphicsUnit.Pixel)
        ' リソースを解放する
        img.Dispose()
        gc.Dispose()
        ' Counts - among the 64 cell characters, leaving out the parity one. More than 10 shows a
        ' message asking the user to check the Color option.
        Dim blank_count As Integer
        blank_count = 0


        Dim i4 As Integer

        For i4 = 1 To 64
            If Mid(str_ans, i4, 1) = "-" Then
                blank_count = blank_count + 1
            End If
        Next i4

        If blank_count > 10 Then
            MsgBox("画像の取り込みが不正確です。" & vbCrLf & "Colorのチェックを確認して")
        End If

    End Sub
    ''' <summary>
    ''' Clears the reading but keeps the loaded image; all_clear also removes the image and the file
    ''' name.
    ''' </summary>
    Public Sub clear()


        PictureBox2.Image = Nothing
        txt_ans.Text = ""
        txt_ans.Update()
        str_ans = ""
    End Sub
    Public Sub all_clear()
        PictureBox1.Image = Nothing
        PictureBox2.Image = Nothing
        txt_ans.Text = ""
        str_ans = ""
        lbl_file_name.Text = ""
        txt_ans.Update()
    End Sub


    Private Sub Clear_exe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_exe.Click
        all_clear()
    End Sub

    ''' <summary>
    ''' Forwards every text change, including clears, to AnswerChanged subscribers.
    ''' </summary>
    Private Sub txt_ans_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ans.TextChanged

        Dim args As New AnswerChangedEventArgs(txt_ans.Text)

        ' AnswerChangedEventイベントのハンドラを呼び出す
        RaiseEvent AnswerChanged(Me, args)

    End Sub
End Class
