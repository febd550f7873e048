''' <summary>
''' Abstract base cell whose MuzesJitNa returns True; subclasses override NakresliSe, whose base
''' version draws nothing.
''' </summary>
Public MustInherit Class Zakladna
    Implements IPolicko

    Public Function MuzesJitNa() As Boolean Implements IPolicko.MuzesJitNa
        Return True

    End Function

    Public Overridable Sub NakresliSe(x As Integer, y As Integer, g As Graphics) Implements IPolicko.NakresliSe

    End Sub
End Class
