''' <summary>
''' Loads the board from s, then refreshes the board string.
''' </summary>
Public Class AI_input2
    Sub out(ByRef ReAI As ReAI, ByRef s As String, ByRef AI_cell_status As String)
        ReAI.Initialize(s)
        Dim R As New AI_half_pic
        R.out(ReAI, AI_cell_status)
    End Sub
End Class
