''' <summary>
''' Plain grid cell whose MuzesJitNa always returns True and which paints a white 30-pixel square.
''' </summary>
Public Class VolnePolicko
    Implements IPolicko


    Public Function MuzesJitNa() As Boolean Implements IPolicko.MuzesJitNa
        Return True

    End Function

    Public Sub NakresliSe(x As Integer, y As Integer, g As Graphics) Implements IPolicko.NakresliSe
        g.FillRectangle(Brushes.White, x * 30, y * 30, 30, 30)
    End Sub
End Class
