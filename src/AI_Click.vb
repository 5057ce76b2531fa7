''' <summary>
''' Plays a move at the clicked cell, then refreshes the board string. It tries the current color
''' first and, if Put returns False, the opposite color. If either placement succeeds, the turn is
''' set to the color that did not play and AI_Turn_move checks whether the game is over.
''' </summary>
Public Class AI_Click
    Sub out(ByRef ReAI As ReAI, ByRef AI_cell As AI_Cell, ByRef AI_Turn As CellStatus, ByRef AI_black_numb As Integer, _
         ByRef AI_white_numb As Integer, ByRef AI_end As Boolean, ByRef AI_cell_status As String)

        Dim R As New AI_half_pic
        Dim Rev As New AI_Turn_Reverse
        Dim rev_Turn As CellStatus
        rev_Turn = Rev.RevCell(AI_Turn)

        If (ReAI.Put(AI_Turn, AI_cell.Position.X, AI_cell.Position.Y)) Then
            If AI_Turn = CellStatus.Black Then
                AI_Turn = CellStatus.White
            ElseIf AI_Turn = CellStatus.White Then
                AI_Turn = CellStatus.Black
            End If
            Dim A As New AI_Turn_move
            A.out(ReAI, AI_black_numb, AI_white_numb, AI_end)
        ElseIf (ReAI.Put(rev_Turn, AI_cell.Position.X, AI_cell.Position.Y)) Then
            AI_Turn = rev_Turn
            If AI_Turn = CellStatus.Black Then
                AI_Turn = CellStatus.White
            ElseIf AI_Turn = CellStatus.White Then
                AI_Turn = CellStatus.Black
            End If
            Dim B As New AI_Turn_move
            B.out(ReAI, AI_black_numb, AI_white_numb, AI_end)
        End If

        ' Runs even when neither Put succeeds, so the string always matches the board.
        R.out(ReAI, AI_cell_status)


    End Sub
End Class
