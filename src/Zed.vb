''' <summary>
''' The only IPolicko here whose MuzesJitNa returns False; it is drawn as a brown 30-pixel square.
''' </summary>
Public Class Zed
    Implements IPolicko

    Public Function MuzesJitNa() As Boolean Implements IPolicko.MuzesJitNa
        Return False
    End Function

    Public Sub NakresliSe(x As Integer, y As Integer, g As Graphics) Implements IPolicko.NakresliSe
        g.FillRectangle(Brushes.Brown, x * 30, y * 30, 30, 30)
    End Sub

End Class
