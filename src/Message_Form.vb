''' <summary>
''' Shows the message as a modal dialog, split into two-character pieces, one per list box item; an
''' odd final character is dropped.
''' </summary>
Public Class Message_Form
    Public Overloads Sub ShowDialog(ByVal Owner As System.Windows.Forms.IWin32Window, ByVal str_mes As String)
        Dim str As String
        Dim i As Integer
        For i = 1 To Int(Len(str_mes) / 2)
            str = Mid(str_mes, i * 2 - 1, 2)
            ListBox1.Items.Add(str)
        Next i
        MyBase.ShowDialog(Owner)
    End Sub

End Class
