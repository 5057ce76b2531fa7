''' <summary>
''' Maps Black to White and every other status, including Nothing, to Black.
''' </summary>
Public Class AI_Turn_Reverse
    Function RevCell(ByRef AI_turn As CellStatus) As CellStatus
        If AI_turn = CellStatus.Black Then
            Return CellStatus.White
        Else
            Return CellStatus.Black
        End If
    End Function
End Class
