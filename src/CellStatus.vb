''' <summary>
''' The state of one square. The values are those of the data file's colours: 1 Black, 2 White.
''' </summary>
Public Enum CellStatus
    [Nothing] = 0
    Black = 1
    White = 2
End Enum
