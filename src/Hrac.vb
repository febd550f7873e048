''' <summary>
''' Fills a grid position and two counters from one space-separated text line, then draws the piece
''' as a yellow circle in its 30-pixel cell with the score inside.
''' </summary>
Class Hrac
    Public x As Integer
    Public y As Integer

    Public poklad As Integer
    Public score As Integer


    Public Overridable Sub NakresliSe(g As Graphics)
        ' Cell (2, 4) starts at pixel (60, 120).
        g.FillEllipse(Brushes.Yellow, x * 30, y * 30, 30, 30)
        g.DrawEllipse(Pens.Orange, x * 30, y * 30, 30, 30)
        Using pismo As New Font("Calibiri", 10)
            g.DrawString(score, pismo, Brushes.Blue, x * 30 + 10, y * 30 + 10)
        End Using
    End Sub

    Public Sub nactiData(radek As String)
        ' Splits on single spaces, so a line with fewer than four fields fails on the index.
        Dim rozdelenej() As String = radek.Split(" ")
        ' Fields are "x y poklad score"; coordinates arrive 1-based, so "3 5 0 12" gives cell x=2,
        ' y=4.
        x = rozdelenej(0) - 1
        y = rozdelenej(1) - 1
        poklad = rozdelenej(2)
        score = rozdelenej(3)
    End Sub

End Class
