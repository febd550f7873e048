''' <summary>
''' Zakladna variant drawn as a red 30-pixel square at cell (x, y).
''' </summary>
Public Class TvojeZakladna
    Inherits Zakladna


    Public Overrides Sub NakresliSe(x As Integer, y As Integer, g As Graphics)
        g.FillRectangle(Brushes.Red, x * 30, y * 30, 30, 30)
    End Sub
End Class
