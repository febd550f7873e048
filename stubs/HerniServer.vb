' Stand-in for the game server of "Lovci pokladů", not the real server: it plays the game from a
' board file for the client in src/, over HTTP on localhost only.
' Start: mono HerniServer.exe mapa.txt [port]   (port 8000 when none is given)
Public Class HerniServer

    ' Cells are the file's two-character pairs; a player is {x, y, carried, score}, x and y 0-based.
    Class Hra
        Public tahu As Integer
        Public mapa As List(Of String)
        Public hrac As Integer()
        Public souper As Integer()
    End Class

    ReadOnly soubor As String
    ReadOnly hry As New Dictionary(Of Integer, Hra)
    Dim posledniId As Integer

    Public Sub New(soubor As String)
        Me.soubor = soubor
    End Sub

    Public Shared Sub Main(args As String())
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8000)
        Dim listener As New HttpListener
        listener.Prefixes.Add(String.Format("http://localhost:{0}/", port))
        listener.Start()
        Console.WriteLine("Game server stand-in on http://localhost:{0}", port)
        Call New HerniServer(args(0)).Obsluhuj(listener)
    End Sub

    Public Sub Obsluhuj(listener As HttpListener)
        While True
            Dim kontext As HttpListenerContext = listener.GetContext()
            Dim data As Byte() = Text.Encoding.UTF8.GetBytes(Odpovez(kontext.Request.Url.AbsolutePath, kontext.Request.QueryString))
            kontext.Response.ContentType = "text/plain; charset=utf-8"
            kontext.Response.OutputStream.Write(data, 0, data.Length)
            kontext.Response.Close()
        End While
    End Sub

    Function Odpovez(cesta As String, dotaz As NameValueCollection) As String
        If cesta = "/start" Then
            Dim radky As String() = IO.File.ReadAllLines(soubor)
            Dim nova As New Hra With {.tahu = CInt(radky(0)), .hrac = Pozice(radky(11)),
                .mapa = radky.Skip(1).Take(10).Select(Function(r) r.Trim()).ToList()}
            If radky.Length > 12 AndAlso radky(12).Trim() <> "" Then nova.souper = Pozice(radky(12))
            posledniId += 1
            hry.Add(posledniId, nova)
            Return Stav(posledniId)
        End If

        Dim id As Integer
        Dim hra As Hra = Nothing
        If cesta <> "/tah" OrElse Not Integer.TryParse(dotaz("id"), id) OrElse Not hry.TryGetValue(id, hra) Then
            Return String.Format("Hra {0} neexistuje", dotaz("id"))
        End If
        Dim x As Integer = hra.hrac(0), y As Integer = hra.hrac(1)
        Select Case dotaz("pohyb")
            Case "N" : y -= 1
            Case "D" : y += 1
            Case "L" : x -= 1
            Case "P" : x += 1
        End Select
        If x >= 0 AndAlso x < 10 AndAlso y >= 0 AndAlso y < 10 AndAlso hra.mapa(y).Substring(2 * x, 2) <> "XX" Then
            hra.hrac(0) = x
            hra.hrac(1) = y
            Dim policko As String = hra.mapa(y).Substring(2 * x, 2)
            Dim hodnota As Integer
            If policko = "++" Then
                hra.hrac(3) += hra.hrac(2)
                hra.hrac(2) = 0
            ElseIf Integer.TryParse(policko, hodnota) Then
                hra.hrac(2) += hodnota
                hra.mapa(y) = hra.mapa(y).Remove(2 * x, 2).Insert(2 * x, "..")
            End If
        End If
        ' The opponent's turn passes too: it stands still.
        hra.tahu -= If(hra.souper Is Nothing, 1, 2)
        If hra.tahu <= 0 Then
            hry.Remove(id)
            Return String.Format("Konec hry, score = {0}", hra.hrac(3))
        End If
        Return Stav(id)
    End Function

    ' Lines joined by CR LF, then one empty line: the client drops the last three entries after
    ' the rows, so both the game with and without an opponent leave ten rows.
    Function Stav(id As Integer) As String
        Dim hra As Hra = hry(id)
        Dim radky As New List(Of String) From {id, hra.tahu}
        radky.AddRange(hra.mapa)
        For Each hrac As Integer() In {hra.hrac, hra.souper}
            If hrac IsNot Nothing Then radky.Add(String.Format("{0} {1} {2} {3}", hrac(0) + 1, hrac(1) + 1, hrac(2), hrac(3)))
        Next
        Return String.Join(vbCrLf, radky) & vbCrLf & vbCrLf
    End Function

    Shared Function Pozice(radek As String) As Integer()
        Dim cisla As String() = radek.Trim().Split(" "c)
        Return New Integer() {CInt(cisla(0)) - 1, CInt(cisla(1)) - 1, 0, 0}
    End Function

End Class
