''' <summary>
''' One square of the board.
''' </summary>
Public Class Cell

    Public Status As CellStatus

End Class
