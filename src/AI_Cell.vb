''' <summary>
''' Pairs a grid position with the ReAI grid it belongs to, plus a status that the constructor
''' leaves at its default.
''' </summary>
Public Class AI_Cell

    Public Status As CellStatus
    Public Grid As ReAI
    Public Position As Point

    Public Sub New(ByVal Grid As ReAI, ByVal Position As Point)
        Me.Grid = Grid
        Me.Position = Position
    End Sub

End Class
