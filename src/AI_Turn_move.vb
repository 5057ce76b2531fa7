''' <summary>
''' Ends the game when no cell is empty, when neither color has a puttable cell, or when either
''' color has no stones. It then copies both colors' counts into the output arguments. Otherwise
''' AI_end and both counts are left untouched.
''' </summary>
Public Class AI_Turn_move
    Sub out(ByRef ReAI As ReAI, ByRef AI_black_numb As Integer, ByRef AI_white_numb As Integer, ByRef AI_end As Boolean)
        If ReAI(CellStatus.Nothing) = 0 Then
            AI_black_numb = ReAI(CellStatus.Black)
            AI_white_numb = ReAI(CellStatus.White)
            AI_end = True
        ElseIf ReAI.PuttableCount(CellStatus.Black) = 0 AndAlso ReAI.PuttableCount(CellStatus.White) = 0 Then
            AI_black_numb = ReAI(CellStatus.Black)
            AI_white_numb = ReAI(CellStatus.White)
            AI_end = True
        ElseIf ReAI(CellStatus.Black) = 0 Then
            AI_black_numb = ReAI(CellStatus.Black)
            AI_white_numb = ReAI(CellStatus.White)
            AI_end = True
        ElseIf ReAI(CellStatus.White) = 0 Then
            AI_black_numb = ReAI(CellStatus.Black)
            AI_white_numb = ReAI(CellStatus.White)
            AI_end = True
        End If
    End Sub
End Class
