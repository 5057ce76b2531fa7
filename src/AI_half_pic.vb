''' <summary>
''' Rebuilds AI_cell_status as 64 characters, one per cell, row by row.
''' </summary>
Public Class AI_half_pic
    Sub out(ByRef ReAI As ReAI, ByRef AI_cell_status As String)
        AI_cell_status = ""
        Dim AI1, AI2 As Integer
        AI2 = 0

        While AI2 <= 7
            AI1 = 0
            ' Cells is indexed (x, y), so each run of eight characters is one y row. Black becomes
            ' "*", White "O" and empty "-".
            While AI1 <= 7
                If (ReAI.Cells(AI1, AI2).Status = CellStatus.Black) Then
                    AI_cell_status += "*"
                ElseIf (ReAI.Cells(AI1, AI2).Status = CellStatus.White) Then
                    AI_cell_status += "O"
                ElseIf (ReAI.Cells(AI1, AI2).Status = CellStatus.Nothing) Then
                    AI_cell_status += "-"
                End If
                AI1 += 1
            End While
            AI2 += 1
        End While
    End Sub
End Class
