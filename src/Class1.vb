''' <summary>
''' Form1_Load makes one for each handler it attaches and raises its event.
''' </summary>
Public Class Class1

    Public Event SomeEvent As EventHandler

    Public Sub CauseSomeEvent()
        RaiseEvent SomeEvent(Me, EventArgs.Empty)
    End Sub

End Class
