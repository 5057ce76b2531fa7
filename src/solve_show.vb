Public Class solve_show
    ''' <summary>
    ''' Colors Form1's solveshow by the parity of number, which is read but never reassigned.
    ''' </summary>
    Sub out(ByRef number As Integer)
        ' Uses floating division, so 7 gives 3.5 against Int's 3 (odd), while 6 gives 3 = 3.
        If number / 2 = Int(number / 2) Then
            If number / 2 = Int(number / 2) Then
                Form1.solveshow.BackColor = Color.Green
            Else
                Form1.solveshow.BackColor = Color.Red
            End If
        Else
            ' This repeated test is false for odd numbers, so Green is set, as it is for even
            ' ones.
            If number / 2 = Int(number / 2) Then
                Form1.solveshow.BackColor = Color.Red
            Else
                Form1.solveshow.BackColor = Color.Green
            End If
        End If
        ' Repaints at once so the color shows before returning.
        Form1.solveshow.Update()



    End Sub
End Class
