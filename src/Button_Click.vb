''' <summary>
''' Replaces the board with the result of Turn at the clicked cell.
''' </summary>
Public Class Button_Click
    '実験クラス
    Sub out(ByRef ReAI As ReAI, ByRef AI_cell As AI_Cell, ByRef AI_Turn As CellStatus, ByRef AI_black_numb As Integer, _
         ByRef AI_white_numb As Integer, ByRef AI_end As Boolean, ByRef AI_cell_status As String)

        Dim R As New AI_half_pic
        ' ReAI is ByRef, so the caller's board becomes this returned object.
        ReAI = AI_cell.Played.Turn(AI_cell.Position.X, AI_cell.Position.Y)
        R.out(ReAI, AI_cell_status)

    End Sub
End Class
