''' <summary>
''' The rules of ReverseGrid that every job rests on.
''' </summary>
Public Class BoardTests

    <Fact>
    Public Sub StartPositionGivesBlackItsFourMoves()
        Dim g As New ReverseGrid(True)
        Assert.Equal(CellStatus.White, g.Cells(3, 3).Status)
        Assert.Equal(CellStatus.Black, g.Cells(4, 3).Status)
        Assert.Equal(CellStatus.Black, g.Cells(3, 4).Status)
        Assert.Equal(CellStatus.White, g.Cells(4, 4).Status)
        Assert.Equal(60, g(CellStatus.Nothing))
        Assert.Equal(4, g.PuttableCount(CellStatus.Black))
        For Each m In {"d3", "c4", "f5", "e6"}
            Dim t As New ReverseGrid(True)
            Assert.True(t.Put(CellStatus.Black, Asc(m(0)) - 97, Asc(m(1)) - 49, True), m)
            Assert.Equal(4, t(CellStatus.Black))
            Assert.Equal(1, t.Number(CellStatus.White))
        Next
    End Sub

    <Fact>
    Public Sub PutFlipsEveryClosedLineAndRefusesTheRest()
        Dim g As New ReverseGrid(True)
        g.Initialize("--------" &
                       "--------" &
                       "--*-----" &
                       "---O----" &
                       "-*OO----" &
                       "--------" &
                       "--------" &
                       "-------O")
        ' e5 closes the row to b5 and the diagonal to c3.
        Assert.True(g.Put(CellStatus.Black, 4, 4, False))
        Assert.Equal("--------" &
                     "--------" &
                     "--*-----" &
                     "---*----" &
                     "-****---" &
                     "--------" &
                     "--------" &
                     "-------O", Pic(g))
        ' An occupied square, and h7 whose line runs through h8 into the margin, change nothing.
        Assert.False(g.Put(CellStatus.White, 4, 4, True))
        Assert.False(g.Put(CellStatus.Black, 7, 6, True))
        Assert.Equal(6, g(CellStatus.Black))
        Assert.Equal(1, g(CellStatus.White))
        ' White's only disc closes no line: White must pass.
        Assert.Equal(0, g.PuttableCount(CellStatus.White))
    End Sub

    <Fact>
    Public Sub PositionsAndPointsFollowTheSquares()
        Dim g As New ReverseGrid(True)
        ' Character y*8+x+1: the 6th is f1, the 57th a8.
        g.Initialize("-----*" & New String("-"c, 50) & "O*")
        Assert.Equal(CellStatus.Black, g.Cells(5, 0).Status)
        Assert.Equal(CellStatus.White, g.Cells(0, 7).Status)
        Assert.Equal(CellStatus.Black, g.Cells(1, 7).Status)
        Assert.Equal(3, 64 - g(CellStatus.Nothing))
        ' Column i covers x in (15+48i, 63+48i]; a turned board reads 7-i.
        Assert.Same(g.Cells(5, 0), g.CellFromPoint(15 + 48 * 5 + 1, 63, True))
        Assert.Same(g.Cells(4, 0), g.CellFromPoint(15 + 48 * 5, 40, True))
        Assert.Same(g.Cells(0, 7), g.CellFromPoint(15 + 48 * 7 + 24, 30, False))
        Assert.Same(g.Cells(7, 0), g.CellFromPoint(500, 2, True))
    End Sub

End Class
