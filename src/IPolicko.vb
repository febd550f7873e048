''' <summary>
''' Grid-cell contract: draw at cell coordinates, and answer MuzesJitNa, which only Zed answers
''' False.
''' </summary>
Public Interface IPolicko
    Sub NakresliSe(x As Integer, y As Integer, g As Graphics)
    Function MuzesJitNa() As Boolean

End Interface
