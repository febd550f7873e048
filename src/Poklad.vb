''' <summary>
''' Grid cell holding a value, with MuzesJitNa always True, drawn as a blue square with that value
''' written in yellow.
''' </summary>
Public Class Poklad

    Implements IPolicko

    Public hodnotaPokladu As Integer

    Public Function MuzesJitNa() As Boolean Implements IPolicko.MuzesJitNa
        Return True

    End Function

    Sub New(hodnotaPokladu As Integer)
        Me.hodnotaPokladu = hodnotaPokladu
    End Sub

    Public Sub NakresliSe(x As Integer, y As Integer, g As Graphics) Implements IPolicko.NakresliSe
        g.FillRectangle(Brushes.Blue, x * 30, y * 30, 30, 30)
        Using pismo As New Font("Calibiri", 10)
            ' The text is anchored at the cell's top-left corner, so cell (2, 3) puts it at pixel
            ' (60, 90).
            g.DrawString(hodnotaPokladu, pismo, Brushes.Yellow, New Point(x * 30, y * 30))
        End Using
    End Sub

End Class
