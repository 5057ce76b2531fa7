Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: opens Form1 from a data file, clicks its buttons and board
''' squares, and answers every message box or dialog as it opens, recording its text.
''' </summary>
Module Driver

    ''' <summary>
    ''' A game of 45 moves without a pass.
    ''' </summary>
    Public Const Game As String = "f5f4c3d6g4e3d7c7d3e7e2g3e6e1f1h4d1g6f6c4d8b3g5c5f7h6d2c2b5e8f2c6f8g7f3g1b4a4a3a2h3b2g8h8b8c1"

    Public Messages As New List(Of String)
    Public Dialogs As New List(Of Form)
    ''' <summary>
    ''' The board of Form1 as it stood when each message opened.
    ''' </summary>
    Public Boards As New List(Of String)
    ''' <summary>
    ''' Answers for the next boxes in turn; a box with no answer left gets OK (Yes for a question).
    ''' </summary>
    Public Answers As New Queue(Of DialogResult)

    Public ReadOnly Property Dir As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Public ReadOnly Property DataFile As String
        Get
            Return Path.Combine(Dir, "reversi_data.csv")
        End Get
    End Property

    ''' <summary>
    ''' Runs body on a thread of its own, as the program's UI thread, and rethrows its failure.
    ''' </summary>
    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Opens Form1 from the shipped data file, from the named file kept beside the tests, or,
    ''' given Nothing, from the data file as the last run left it.
    ''' </summary>
    Public Function Open(Optional ByVal data As String = "shipped_data.csv") As Form1
        If data IsNot Nothing Then File.Copy(Path.Combine(Dir, data), DataFile, True)
        Messages.Clear()
        Dialogs.Clear()
        Boards.Clear()
        Answers.Clear()
        Dim watcher As New System.Windows.Forms.Timer With {.Interval = 40}
        AddHandler watcher.Tick, AddressOf Answer
        watcher.Start()
        Dim f As New Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f Is Form1 OrElse TypeOf f Is Pictures OrElse Not f.Visible Then Continue For
            Dialogs.Add(f)
            Messages.Add(MessageOf(f))
            Boards.Add(Board(Application.OpenForms.OfType(Of Form1)().First()))
            f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), AnswerFor(f))
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Under Mono the text of a message box sits in a private string field of its form.
    ''' </summary>
    Private Function MessageOf(ByVal f As Form) As String
        For Each fi In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.Contains("text") Then Return CStr(fi.GetValue(f))
        Next
        Return f.GetType().Name
    End Function

    Private Function AnswerFor(ByVal f As Form) As DialogResult
        For Each b In f.Controls.OfType(Of Button)()
            If b.DialogResult = DialogResult.Yes Then Return DialogResult.Yes
        Next
        Return DialogResult.OK
    End Function

    Public Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Clicks a record button, group button or check box by name.
    ''' </summary>
    Public Sub Press(ByVal f As Form, ByVal name As String)
        Dim c As Control = f.Controls.Find(name, True).Single()
        If TypeOf c Is Button Then
            CType(c, Button).PerformClick()
        Else
            Raise(c, "OnClick")
        End If
    End Sub

    ''' <summary>
    ''' Clicks the board square drawn at column col and row row (0–7) of PictureBox1, with the
    ''' pointer on it.
    ''' </summary>
    Public Sub ClickSquare(ByVal f As Form1, ByVal col As Integer, ByVal row As Integer)
        Cursor.Position = f.PictureBox1.PointToScreen(New Point(15 + 48 * col + 24, 15 + 48 * row + 24))
        Raise(f.PictureBox1, "OnClick")
    End Sub

    ''' <summary>
    ''' Clicks the square of a move such as "f5" on an upright board.
    ''' </summary>
    Public Sub ClickMove(ByVal f As Form1, ByVal move As String)
        ClickSquare(f, Asc(move(0)) - Asc("a"c), Asc(move(1)) - Asc("1"c))
    End Sub

    Public Sub Raise(ByVal c As Control, ByVal method As String, Optional ByVal e As EventArgs = Nothing)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {If(e, EventArgs.Empty)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The data file's line of a record, such as "a1", split into its fields.
    ''' </summary>
    Public Function Record(ByVal name As String) As String()
        Return File.ReadAllLines(DataFile, Text.Encoding.GetEncoding("Shift-JIS")).Select(Function(l) l.Split(","c)).First(Function(r) r.Length > 8 AndAlso r(1) = name)
    End Function

    ''' <summary>
    ''' Writes wz.txt beside the exe with a record, a side to move and a board of 64 squares
    ''' ("*", "O", "-"), and presses "wz.text".
    ''' </summary>
    Public Sub LoadWz(ByVal f As Form1, ByVal moves As String, ByVal blackToMove As Boolean, ByVal squares As String)
        Dim lines As New List(Of String) From {"", "", "", "", "", moves, "", If(blackToMove, "     ##", "     ()"), "", ""}
        For r = 0 To 7
            lines.Add("   " & String.Join(" ", squares.Substring(r * 8, 8).Select(Function(c) If(c = "*"c, "##", If(c = "O"c, "()", "--")))))
        Next r
        File.WriteAllLines(Path.Combine(Dir, "wz.txt"), lines)
        f.file_exe.PerformClick()
    End Sub

    ''' <summary>
    ''' The board as 64 characters, rows 1 to 8, each from a to h: "*" Black, "O" White, "-" empty.
    ''' </summary>
    Public Function Board(ByVal f As Form1) As String
        Dim g As ReverseGrid = CType(GetType(Form1).GetField("Grid", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ReverseGrid)
        Return Pic(g)
    End Function

    Public Function Pic(ByVal g As ReverseGrid) As String
        Dim s As String = ""
        For y = 0 To 7
            For x = 0 To 7
                s &= "-*O"(g.Cells(x, y).Status)
            Next x
        Next y
        Return s
    End Function

    ''' <summary>
    ''' The board after playing the moves of a record from the start position.
    ''' </summary>
    Public Function After(ByVal record As String) As String
        Dim g As New ReverseGrid(True)
        Dim turn As CellStatus = CellStatus.Black
        For i = 0 To record.Length - 2 Step 2
            If Not g.Put(turn, Asc(record(i)) - Asc("a"c), Asc(record(i + 1)) - Asc("1"c), True) Then
                Throw New ArgumentException(record)
            End If
            turn = If(turn = CellStatus.Black, CellStatus.White, CellStatus.Black)
        Next i
        Return Pic(g)
    End Function

    ''' <summary>
    ''' Runs action with the Ctrl key held down, pressed through the X server as a user would.
    ''' </summary>
    Public Sub WithCtrl(ByVal action As Action)
        Key("keydown")
        action()
        Key("keyup")
    End Sub

    Private Sub Key(ByVal how As String)
        Process.Start("xdotool", how & " Control_L").WaitForExit()
        For i = 1 To 20
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' "New", a record stepped to its end, Your Color, "Start" and the answer moves clicked.
    ''' </summary>
    Public Sub Prepare(ByVal f As Form1, ByVal moves As String, ByVal colour As RadioButton, ByVal answer As String)
        f.SelectNew.PerformClick()
        f.txt_kifu2.Text = moves
        f.file_exe3.PerformClick()
        For i = 1 To moves.Length \ 2
            f.forward_exe.PerformClick()
        Next
        colour.Checked = True
        f.start_exe.PerformClick()
        For i = 0 To answer.Length - 2 Step 2
            ClickMove(f, answer.Substring(i, 2))
        Next
    End Sub

End Module
