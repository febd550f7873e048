''' <summary>
''' Draws itself as an orange-red circle filling its 30-pixel cell.
''' </summary>
Class Nepritel
    Inherits Hrac
    Public Overrides Sub NakresliSe(g As Graphics)
        g.FillEllipse(Brushes.OrangeRed, x * 30, y * 30, 30, 30)
        Using pismo As New Font("Calibiri", 10)
            ' The score text starts 10 pixels into the cell, right and down.
            g.DrawString(score, pismo, Brushes.Blue, x * 30 + 10, y * 30 + 10)
        End Using
    End Sub

End Class
