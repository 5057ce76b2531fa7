''' <summary>
''' The 8×8 board. Cells(x, y): x is the column (a–h → 0–7), y the row (1–8 → 0–7).
''' On PictureBox1 each square is 48 pixels, 15 pixels in; when upside is False the board is
''' shown turned half a turn, so cell (x, y) stands on square (7-x, 7-y).
''' </summary>
Public Class ReverseGrid

    Public Cells(7, 7) As Cell

    Public Sub New(ByVal upside As Boolean)
        For x = 0 To 7
            For y = 0 To 7
                Cells(x, y) = New Cell
            Next y
        Next x
        Initialize()
    End Sub

    ''' <summary>
    ''' The start position: d4 and e5 White, e4 and d5 Black.
    ''' </summary>
    Public Sub Initialize()
        Clear()
        Cells(3, 3).Status = CellStatus.White
        Cells(4, 4).Status = CellStatus.White
        Cells(4, 3).Status = CellStatus.Black
        Cells(3, 4).Status = CellStatus.Black
    End Sub

    ''' <summary>
    ''' A stored position is never turned: the same as Initialize(pic).
    ''' </summary>
    Public Sub Initialize(ByVal pic As String, ByVal upside As Boolean)
        Initialize(pic)
    End Sub

    ''' <summary>
    ''' The position from the first 64 characters, rows 1 to 8, each from a to h (character
    ''' y*8+x+1): "*" Black, "O" White, anything else empty.
    ''' </summary>
    Public Sub Initialize(ByVal pic As String)
        For y = 0 To 7
            For x = 0 To 7
                Select Case Mid(pic, y * 8 + x + 1, 1)
                    Case "*"
                        Cells(x, y).Status = CellStatus.Black
                    Case "O"
                        Cells(x, y).Status = CellStatus.White
                    Case Else
                        Cells(x, y).Status = CellStatus.Nothing
                End Select
            Next x
        Next y
    End Sub

    ''' <summary>
    ''' Every cell empty.
    ''' </summary>
    Public Sub Clear()
        For Each c As Cell In Cells
            c.Status = CellStatus.Nothing
        Next
    End Sub

    Default Public ReadOnly Property Item(ByVal status As CellStatus) As Integer
        Get
            Return Number(status)
        End Get
    End Property

    Public Function Number(ByVal status As CellStatus) As Integer
        Dim n As Integer = 0
        For Each c As Cell In Cells
            If c.Status = status Then n += 1
        Next
        Return n
    End Function

    ''' <summary>
    ''' Plays turn's disc on (x, y) by the Othello rule and returns True, or changes nothing and
    ''' returns False when the move is not legal. The turn itself is not changed here.
    ''' </summary>
    Public Function Put(ByVal turn As CellStatus, ByVal x As Integer, ByVal y As Integer, ByVal upside As Boolean) As Boolean
        If Flips(turn, x, y, True) = 0 Then Return False
        Cells(x, y).Status = turn
        Return True
    End Function

    ''' <summary>
    ''' The number of empty cells where a disc of that colour could be played.
    ''' </summary>
    Public Function PuttableCount(ByVal status As CellStatus) As Integer
        Dim n As Integer = 0
        For x = 0 To 7
            For y = 0 To 7
                If Flips(status, x, y, False) > 0 Then n += 1
            Next y
        Next x
        Return n
    End Function

    ''' <summary>
    ''' Counts the discs that turn's move on (x, y) would turn over, and turns them when flip is
    ''' True.
    ''' </summary>
    Private Function Flips(ByVal turn As CellStatus, ByVal x As Integer, ByVal y As Integer, ByVal flip As Boolean) As Integer
        If turn = CellStatus.Nothing OrElse Cells(x, y).Status <> CellStatus.Nothing Then Return 0
        Dim other As CellStatus = If(turn = CellStatus.Black, CellStatus.White, CellStatus.Black)
        Dim total As Integer = 0
        For dx = -1 To 1
            For dy = -1 To 1
                Dim n As Integer = 0
                Dim i As Integer = x + dx
                Dim j As Integer = y + dy
                Do While OnBoard(i, j) AndAlso Cells(i, j).Status = other
                    n += 1
                    i += dx
                    j += dy
                Loop
                If n > 0 AndAlso OnBoard(i, j) AndAlso Cells(i, j).Status = turn Then
                    total += n
                    If flip Then
                        For k = 1 To n
                            Cells(x + dx * k, y + dy * k).Status = turn
                        Next k
                    End If
                End If
            Next dy
        Next dx
        Return total
    End Function

    Private Shared Function OnBoard(ByVal i As Integer, ByVal j As Integer) As Boolean
        Return i >= 0 And i <= 7 And j >= 0 And j <= 7
    End Function

    ''' <summary>
    ''' The cell under a point of PictureBox1, by the squares of Form1.CellFromPoint. A point in
    ''' the margin gives the nearest edge cell.
    ''' </summary>
    Public Function CellFromPoint(ByVal x As Single, ByVal y As Single, ByVal upside As Boolean) As Cell
        Return Cells(Square(Index(x), upside), Square(Index(y), upside))
    End Function

    Private Shared Function Index(ByVal v As Single) As Integer
        Return Math.Max(0, Math.Min(7, CInt(Math.Ceiling((v - 15) / 48)) - 1))
    End Function

    ''' <summary>
    ''' Square of a cell index and cell index of a square, the same both ways.
    ''' </summary>
    Private Shared Function Square(ByVal i As Integer, ByVal upside As Boolean) As Integer
        Return If(upside, i, 7 - i)
    End Function

    ''' <summary>
    ''' Paints the board, its discs and, when cross is True, a mark on the last move (x, y).
    ''' </summary>
    Public Sub Draw(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal cross As Boolean, ByVal upside As Boolean)
        g.FillRectangle(Brushes.Green, 15, 15, 48 * 8, 48 * 8)
        For i = 0 To 8
            g.DrawLine(Pens.Black, 15 + 48 * i, 15, 15 + 48 * i, 15 + 48 * 8)
            g.DrawLine(Pens.Black, 15, 15 + 48 * i, 15 + 48 * 8, 15 + 48 * i)
        Next i
        For cx = 0 To 7
            For cy = 0 To 7
                Dim sx As Integer = 15 + 48 * Square(cx, upside) + 4
                Dim sy As Integer = 15 + 48 * Square(cy, upside) + 4
                If Cells(cx, cy).Status = CellStatus.Black Then
                    g.FillEllipse(Brushes.Black, sx, sy, 40, 40)
                ElseIf Cells(cx, cy).Status = CellStatus.White Then
                    g.FillEllipse(Brushes.White, sx, sy, 40, 40)
                    g.DrawEllipse(Pens.Black, sx, sy, 40, 40)
                End If
            Next cy
        Next cx
        If cross Then
            Dim mx As Integer = 15 + 48 * Square(x, upside) + 24
            Dim my As Integer = 15 + 48 * Square(y, upside) + 24
            g.DrawLine(Pens.Red, mx - 6, my - 6, mx + 6, my + 6)
            g.DrawLine(Pens.Red, mx - 6, my + 6, mx + 6, my - 6)
        End If
    End Sub

End Class
