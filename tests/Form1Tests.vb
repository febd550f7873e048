' Each test starts the game server stand-in of stubs/ on a free port with a board that it writes,
' and drives Form1 as a user would: the shown form, its buttons, its labels.
Public Class Form1Tests

    Dim form As Form
    Dim casovac As Timer
    Dim zpravy As New List(Of String)

    ' Rows are padded with free cells to ten rows of ten; players are "x y", 1-based, and the
    ' opponent Nothing for a game without one.
    Sub Spust(tahu As Integer, hrac As String, souper As String, ParamArray radky As String())
        Dim soubor As String = IO.Path.GetTempFileName()
        Dim obsah As New List(Of String) From {tahu}
        For i = 0 To 9
            obsah.Add(If(i < radky.Length, radky(i), "").PadRight(20, "."c))
        Next
        obsah.Add(hrac)
        If souper IsNot Nothing Then obsah.Add(souper)
        IO.File.WriteAllLines(soubor, obsah)

        Dim volny As New Sockets.TcpListener(IPAddress.Loopback, 0)
        volny.Start()
        Dim port As Integer = DirectCast(volny.LocalEndpoint, IPEndPoint).Port
        volny.Stop()
        Dim listener As New HttpListener
        listener.Prefixes.Add(String.Format("http://localhost:{0}/", port))
        listener.Start()
        Dim server As New HerniServer(soubor)
        Call New Threading.Thread(Sub() server.Obsluhuj(listener)) With {.IsBackground = True}.Start()

        form = New Form1
        form.Controls("txtServer").Text = String.Format("http://localhost:{0}", port)
        form.Show()
    End Sub

    Sub Klik(jmeno As String, Optional kolikrat As Integer = 1)
        For i = 1 To kolikrat
            DirectCast(form.Controls(jmeno), Button).PerformClick()
        Next
    End Sub

    Function Text(jmeno As String) As String
        Return form.Controls(jmeno).Text
    End Function

    ' The letters of the enabled direction buttons, in the order N D L P.
    Function Smery() As String
        Return String.Concat(From b In {"btnUp", "btnDown", "btnLeft", "btnRight"} Where form.Controls(b).Enabled Select form.Controls(b).Tag)
    End Function

    ' A message box is modal: this timer ticks in its loop, keeps its text and closes it.
    <SetUp>
    Sub ZavirejZpravy()
        zpravy.Clear()
        casovac = New Timer With {.Interval = 100, .Enabled = True}
        AddHandler casovac.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f IsNot form Then
                        zpravy.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                        f.Close()
                    End If
                Next
            End Sub
    End Sub

    <TearDown>
    Sub Zavri()
        casovac.Dispose()
        If form IsNot Nothing Then form.Dispose()
    End Sub

    <Test>
    Sub StartBringsAGame()
        Spust(20, "2 1", "10 10", "++..05XX")
        Klik("btnStart")
        Assert.AreEqual({"Restart", "Neseš = 0", "Score = 0", "Tahů 20/20", "DLP"},
                        {Text("btnStart"), Text("lblNeses"), Text("lblScore"), Text("lblTahy"), Smery()})
    End Sub

    <Test>
    Sub MovesByHandCarryTreasureHome()
        Spust(20, "2 1", "10 10", "++..05XX")
        Klik("btnStart")
        Klik("btnRight")
        Assert.AreEqual({"Neseš = 5", "Tahů 18/20", "DL"}, {Text("lblNeses"), Text("lblTahy"), Smery()})
        Klik("btnLeft", 2)
        Assert.AreEqual({"Neseš = 0", "Score = 5", "Tahů 14/20"}, {Text("lblNeses"), Text("lblScore"), Text("lblTahy")})
    End Sub

    ' The walled-in 12 and the walled-in first base cell cannot be reached, so they are passed over.
    <Test>
    Sub AutopilotTakesTheHighestTreasureThenHeadsHome()
        Spust(20, "5 1", "10 10", "++XX++03..0905", "XXXX", "XX12XX", "..XX")
        Klik("btnStart")
        Klik("btnAutopilot")
        Assert.AreEqual("Neseš = 9", Text("lblNeses"))
        Klik("btnAutopilot")
        Assert.AreEqual("Neseš = 9", Text("lblNeses"))
        Klik("btnAutopilot", 2)
        Assert.AreEqual("Score = 12", Text("lblScore"))
    End Sub

    ' With an opponent half of the 6 moves are the player's own: the 09 two steps away does not fit.
    <Test>
    Sub AutopilotPassesOverATreasureBeyondItsMoves()
        Spust(6, "3 1", "10 10", "++03....09")
        Klik("btnStart")
        Klik("btnAutopilot")
        Assert.AreEqual("Neseš = 3", Text("lblNeses"))
    End Sub

    <Test>
    Sub GameWithoutOpponentCountsAllMovesAsOwn()
        Spust(6, "3 1", Nothing, "++03....09")
        Klik("btnStart")
        Assert.AreEqual({"Tahů 6/6", "DLP"}, {Text("lblTahy"), Smery()})
        Klik("btnAutopilot", 2)
        Assert.AreEqual({"Neseš = 9", "Tahů 4/6"}, {Text("lblNeses"), Text("lblTahy")})
    End Sub

    <Test>
    Sub AllRunsTheAutopilotToTheGamesEnd()
        Spust(6, "3 1", "10 10", "++03....09")
        Klik("btnStart")
        Klik("autopilotAll")
        Assert.AreEqual({"Konec hry, score = 3", "Tahy došly", "Start", ""}, {zpravy.Single(), Text("lblTahy"), Text("btnStart"), Smery()})
    End Sub

    ' Before Start there is no game: the server's message is shown and the form is reset.
    <Test>
    Sub ServerMessageResetsTheForm()
        Spust(20, "2 1", "10 10")
        Klik("btnUp")
        Assert.AreEqual({"Hra 0 neexistuje", "Tahy došly", "Start", ""}, {zpravy.Single(), Text("lblTahy"), Text("btnStart"), Smery()})
    End Sub

    <Test>
    Sub BoardIsRedrawnWhenTheWindowRepaints()
        Spust(20, "2 1", "10 10", "++..05XX")
        Klik("btnStart")
        form.Invalidate(True)
        form.Update()
        For i = 1 To 5
            Application.DoEvents()
        Next
        Dim bod As New Bitmap(1, 1)
        Graphics.FromImage(bod).CopyFromScreen(form.Controls("PictureBox1").PointToScreen(New Point(15, 15)), Point.Empty, New Size(1, 1))
        Assert.AreEqual(Color.Green.ToArgb(), bod.GetPixel(0, 0).ToArgb())
    End Sub

    <Test>
    Sub ProgramStartsAndStaysUp()
        Dim program As Process = Process.Start("mono", """" & IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "soutez.exe") & """")
        Threading.Thread.Sleep(3000)
        Dim bezi As Boolean = Not program.HasExited
        If bezi Then program.Kill()
        Assert.IsTrue(bezi)
    End Sub

End Class
