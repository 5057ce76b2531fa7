''' <summary>
''' Turns a cell position into a square name: column letter a–h, then row digit 1–8.
''' </summary>
Public Class kifu_n
    Function kifu(ByRef A As AI_Cell) As String
        Dim i As Integer = 0
        Dim out As String = ""
        Dim h(7), l(7) As String
        h(0) = "a"
        h(1) = "b"
        h(2) = "c"
        h(3) = "d"
        h(4) = "e"
        h(5) = "f"
        h(6) = "g"
        h(7) = "h"
        l(0) = "1"
        l(1) = "2"
        l(2) = "3"
        l(3) = "4"
        l(4) = "5"
        l(5) = "6"
        l(6) = "7"
        l(7) = "8"

        i = 0
        ' Only an index from 0 to 7 matches. For example, X = 2 and Y = 4 gives "c5", and an
        ' out-of-range coordinate adds nothing.
        While i <= 7
            If A.Position.X = i Then
                out += h(i)
            End If
            i += 1
        End While
        i = 0
        While i <= 7
            If A.Position.Y = i Then
                out += l(i)
            End If
            i += 1
        End While
        Return out
    End Function

End Class
