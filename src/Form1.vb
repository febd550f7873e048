Imports System.Net

Public Class Form1

    Dim idHry As Integer
    Dim pocetTahu As Integer
    Dim mapa As New List(Of List(Of IPolicko))
    Dim ja As New Hrac
    Dim protivnik As New Nepritel
    Dim lastPaint
    Dim pocetTahuNaZacatku As Integer = -1  'pro zistu, kolikatej chod je ted

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        LoadStandartOutput(command("start"))
        btnStart.Text = "Restart"
    End Sub

    Private Function command(address) As String
        Dim webClient As New WebClient
        Dim prikaz As String = String.Format("{0}/{1}", txtServer.Text, address)
        Return webClient.DownloadString(prikaz)
    End Function

    Private Sub printMap(lines As List(Of String))
        ' Kept so Paint can rebuild and redraw the map, because drawing done through
        ' CreateGraphics is not retained when the window repaints.
        lastPaint = lines
        Dim g As Graphics
        g = PictureBox1.CreateGraphics
        mapa = New List(Of List(Of IPolicko))

        For y = 0 To 9
            mapa.Add(New List(Of IPolicko))
            For x = 0 To 9
                ' Each trimmed row holds ten two-character cells, so cell x is at characters 2x
                ' and 2x+1.
                Dim prvni As Char = lines(y).Trim()(x * 2)
                Dim druhy As Char = lines(y).Trim()(x * 2 + 1)
                Dim policko As String = prvni & druhy

                Select Case policko
                    Case "++"
                        mapa.Item(y).Add(New MojeZakladna)
                    Case "--"
                        mapa.Item(y).Add(New TvojeZakladna)
                    Case ".."
                        mapa.Item(y).Add(New VolnePolicko)
                    Case "XX"
                        mapa.Item(y).Add(New Zed)
                    Case Else
                        ' Any other pair must be numeric: "07" becomes a treasure worth 7, and a
                        ' non-numeric pair throws here.
                        mapa.Item(y).Add(New Poklad(CInt(policko)))
                End Select
                ' Drawing takes column then row, the reverse of the mapa(row)(column) indexing.
                mapa(y)(x).NakresliSe(x, y, g)
            Next
        Next
        ja.NakresliSe(g)
        If Not IsNothing(protivnik) Then
            protivnik.NakresliSe(g)
        End If
        g.Dispose()
    End Sub

    Private Sub Form1_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not IsNothing(lastPaint) Then
            PictureBox1.Update()  'the PictureBox paints its white background first, then the map goes over it
            printMap(lastPaint)
        End If
    End Sub

    Private Sub btnPohyb_Click(sender As Button, e As EventArgs) Handles btnUp.Click, btnRight.Click, btnLeft.Click, btnDown.Click
        LoadStandartOutput(command(String.Format("tah?id={0}&pohyb={1}", idHry, sender.Tag)))
    End Sub

    Private Sub LoadStandartOutput(output As String)
        ' The response is split on CR only, so each line may keep a leading LF, which printMap's
        ' Trim removes.
        Dim list As Object = output.Split(New Char() {ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries).ToList
        ' A first line that is not an integer game id is taken as a server message: it is shown
        ' and the whole game state is reset.
        Try : idHry = list(0)
        Catch ex As Exception
            MessageBox.Show(list(0))
            idHry = 0
            ' With the map empty, every lookup in validButtons throws, so all four direction
            ' buttons end disabled.
            mapa.Clear()
            pocetTahu = 0
            ja = New Hrac
            protivnik = New Nepritel
            lastPaint = Nothing
            validButtons()
            pocetTahuNaZacatku = -1
            btnStart.Text = "Start"
            lblTahy.Text = "Tahy došly"
            Return
        End Try

        pocetTahu = list(1)
        ' -1 marks "not set". The first response after a start or reset fixes the starting move
        ' count shown as the denominator in lblTahy.
        If pocetTahuNaZacatku = -1 Then
            pocetTahuNaZacatku = pocetTahu
        End If
        list.RemoveAt(0)
        list.RemoveAt(0)
        ' After removing the id and move count, entries 0–9 are map rows, 10 is this player and 11
        ' the opponent, if any.
        ja.nactiData(list(10))
        Try  'nutné protože když není na mapě protivník
            protivnik.nactiData(list(11))
        Catch ex As Exception
            ' Once Nothing, later responses also fail here because nactiData is called on Nothing,
            ' so the opponent stays absent until a reset. pocetTahuProMe then counts all moves as
            ' this player's.
            protivnik = Nothing
        End Try


        ' printMap reads only the first ten remaining rows.
        list.RemoveAt(list.Count - 1)
        list.RemoveAt(list.Count - 1)
        list.RemoveAt(list.Count - 1)
        lblNeses.Text = String.Format("Neseš = {0}", ja.poklad)
        lblScore.Text = String.Format("Score = {0}", ja.score)
        lblTahy.Text = String.Format("Tahů {0}/{1}", pocetTahu, pocetTahuNaZacatku)
        printMap(list)
        validButtons()
    End Sub

    Public Sub validButtons()  'zneaktivní nesmyslný tlačítka
        Try
            ' Off-grid indexes throw, and the catch disables that button.
            btnUp.Enabled = mapa(ja.y - 1)(ja.x).MuzesJitNa
        Catch ex As Exception
            btnUp.Enabled = False
        End Try
        Try
            btnDown.Enabled = mapa(ja.y + 1)(ja.x).MuzesJitNa
        Catch ex As Exception
            btnDown.Enabled = False
        End Try

        Try
            btnLeft.Enabled = mapa(ja.y)(ja.x - 1).MuzesJitNa
        Catch ex As Exception
            btnLeft.Enabled = False
        End Try

        Try
            btnRight.Enabled = mapa(ja.y)(ja.x + 1).MuzesJitNa
        Catch ex As Exception
            btnRight.Enabled = False
        End Try
    End Sub

    Private Sub btnAutopilot_Click(sender As Object, e As EventArgs) Handles btnAutopilot.Click
        Dim smer As Char = autopilot()
        For Each a In Me.Controls
            ' Only the direction buttons carry a Tag, so this finds the button for the letter and
            ' reuses its click handler.
            If a.Tag = smer Then
                btnPohyb_Click(a, Nothing)
            End If
        Next
    End Sub

    Private Function cilAutopilota() As Point
        Dim delkaKCili As Integer
        Dim cilovyPoklad As Poklad = Nothing  'kam má jít
        Dim cilX As Integer = -1  'jeho souradnice
        Dim cilY As Integer = -1
        ' While carrying treasure the target is the first own-base cell that can be reached, with
        ' no move check. (-1, -1) is returned when no treasure passes the move check.
        If ja.poklad > 0 Then
            For y = 0 To 9
                For x = 0 To 9
                    If TypeOf mapa(y)(x) Is MojeZakladna AndAlso delkaTrasy(x, y) < Integer.MaxValue Then
                        Return New Point(x, y)
                    End If
                Next
            Next
        End If
        For y = 0 To 9
            For x = 0 To 9
                ' Picks the highest treasure value. Among equal values the shorter route wins, and
                ' on a full tie the first one found in row-major order stays.
                If (IsNothing(cilovyPoklad) And TypeOf mapa(y)(x) Is Poklad) Or
                (Not IsNothing(cilovyPoklad) AndAlso TypeOf mapa(y)(x) Is Poklad AndAlso DirectCast(mapa(y)(x), Poklad).hodnotaPokladu > cilovyPoklad.hodnotaPokladu) Or
                (Not IsNothing(cilovyPoklad) AndAlso TypeOf mapa(y)(x) Is Poklad AndAlso DirectCast(mapa(y)(x), Poklad).hodnotaPokladu = cilovyPoklad.hodnotaPokladu AndAlso delkaKCili > delkaTrasy(x, y)) Then 'zajisti, ze to vezme nejodpovidajicia z nejakových nejlepších pokladů, po 
                    ' Uses that same count, so a treasure is kept only if steps + 1 < moves
                    ' available; with 6 moves it must be at most 4 steps away.
                    If delkaTrasy(x, y) < pocetTahuProMe() Then 'zajisti, ze soucet delek je mensi nez pocet tahu aby dojel
                        cilovyPoklad = DirectCast(mapa(y)(x), Poklad)
                        cilX = x
                        cilY = y
                        delkaKCili = delkaTrasy(x, y)
                    End If
                End If
            Next
        Next
        Return New Point(cilX, cilY)
    End Function

    Private Function autopilot() As Char
        Dim target As Point = cilAutopilota()
        Dim delky As New List(Of List(Of Integer))  'mapa s délkami trasy nula-

        If target.X = -1 And target.Y = -1 Then 'pokud nemá cíl, tak se neprocházší k pokladům nehýbat
            Return "P"
        End If

        Dim start As New Point(ja.x, ja.y)
        Dim kam As New Queue(Of Point)  'fronta se souědžnýma souřadnicýma
        kam.Enqueue(start)

        For ye = 0 To 9  'vlozim do mapy s délkami cesty všechna políčka s hodnotou -1(volná)
            delky.Add(New List(Of Integer))
            For xe = 0 To 9
                delky.Item(ye).Add(-1)
            Next
        Next
        ' The start cell gets 1, not 0, so its unvisited neighbours (-1) pass the "< current - 1"
        ' test; with 0 the search would never leave the start.
        delky.Item(ja.y).Item(ja.x) = 1

        While (kam.Count > 0)
            Dim source As Point = kam.Dequeue
            ' Cells whose length exceeds 100 are dequeued but not expanded.
            If delky.Item(source.Y)(source.X) > 100 Then
            ElseIf source.X = target.X And source.Y = target.Y Then
                Exit While

            Else
                Try
                    ' A neighbour is taken only if passable and its length is below current - 1.
                    ' Unvisited cells (-1) always qualify, and a cell already reached in
                    ' breadth-first order never does, so each cell is queued once. Indexing past
                    ' the grid edge throws, and the catch skips that side.
                    If mapa(source.Y)(source.X + 1).MuzesJitNa() And delky(source.Y)(source.X + 1) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y)(source.X + 1) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X + 1, source.Y))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                Try
                    If mapa(source.Y)(source.X - 1).MuzesJitNa And delky(source.Y)(source.X - 1) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y)(source.X - 1) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X - 1, source.Y))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                Try
                    If mapa(source.Y + 1)(source.X).MuzesJitNa And delky(source.Y + 1)(source.X) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y + 1)(source.X) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X, source.Y + 1))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                Try
                    If mapa(source.Y - 1)(source.X).MuzesJitNa And delky(source.Y - 1)(source.X) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y - 1)(source.X) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X, source.Y - 1))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try


            End If

        End While


        Dim destination As New List(Of Point)  'kam pude
        Dim pozice As Point = target
        While (pozice <> start)
            destination.Add(pozice)

            Try
                ' Walks back from the target to a neighbour with a smaller, visited length, trying
                ' left, right, up, down in that order.
                If delky(pozice.Y)(pozice.X - 1) < delky(pozice.Y)(pozice.X) And delky(pozice.Y)(pozice.X - 1) > -1 Then
                    pozice.X = pozice.X - 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try
            Try
                If delky(pozice.Y)(pozice.X + 1) < delky(pozice.Y)(pozice.X) And delky(pozice.Y)(pozice.X + 1) > -1 Then
                    pozice.X = pozice.X + 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try
            Try
                If delky(pozice.Y - 1)(pozice.X) < delky(pozice.Y)(pozice.X) And delky(pozice.Y - 1)(pozice.X) > -1 Then
                    pozice.Y = pozice.Y - 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try
            Try
                If delky(pozice.Y + 1)(pozice.X) < delky(pozice.Y)(pozice.X) And delky(pozice.Y + 1)(pozice.X) > -1 Then
                    pozice.Y = pozice.Y + 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try

        End While

        destination.Add(start)
        destination.Reverse()
        ' After Reverse, item 0 is the current cell and item 1 the first step. Row index grows
        ' downward, so a smaller Y means "N" (up). The letters match the Tag values of the
        ' direction buttons.
        If destination.Item(0).X <> destination.Item(1).X Then
            If destination.Item(0).X > destination.Item(1).X Then
                Return "L"
            Else
                Return "P"
            End If
        Else
            If destination.Item(0).Y > destination.Item(1).Y Then
                Return "N"
            Else
                Return "D"
            End If
        End If

    End Function

    Private Function delkaTrasy(xi As Integer, yi As Integer) As Integer
        Dim target As New Point(xi, yi)
        Dim delky As New List(Of List(Of Integer))  'mapa s délkami trasy nula-

        Dim start As New Point(ja.x, ja.y)
        Dim kam As New Queue(Of Point)  'fronta se souědžnýma souřadnicýma
        kam.Enqueue(start)

        For ye = 0 To 9  'vlozim do mapy s délkami cesty všechna políčka s hodnotou -1(volná)
            delky.Add(New List(Of Integer))
            For xe = 0 To 9
                delky.Item(ye).Add(-1)
            Next
        Next
        delky.Item(ja.y).Item(ja.x) = 1

        While (kam.Count > 0)
            Dim source As Point = kam.Dequeue
            If delky.Item(source.Y)(source.X) > 100 Then
            ElseIf source.X = target.X And source.Y = target.Y Then
                Exit While

            Else
                Try
                    If mapa(source.Y)(source.X + 1).MuzesJitNa() And delky(source.Y)(source.X + 1) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y)(source.X + 1) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X + 1, source.Y))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                Try
                    If mapa(source.Y)(source.X - 1).MuzesJitNa And delky(source.Y)(source.X - 1) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y)(source.X - 1) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X - 1, source.Y))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                Try
                    If mapa(source.Y + 1)(source.X).MuzesJitNa And delky(source.Y + 1)(source.X) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y + 1)(source.X) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X, source.Y + 1))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                Try
                    If mapa(source.Y - 1)(source.X).MuzesJitNa And delky(source.Y - 1)(source.X) < delky(source.Y)(source.X) - 1 Then
                        'nezapocitava, ta X,Y nulová, 
                        delky(source.Y - 1)(source.X) = delky(source.Y)(source.X) + 1
                        kam.Enqueue(New Point(source.X, source.Y - 1))  'nezapocitava ty vedle a dolu úplnej levej horní roh

                    End If
                Catch ex As Exception
                    'do nothing
                End Try


            End If

        End While

        If delky(target.Y)(target.X) = -1 Then Return Integer.MaxValue  'cíl je zazděný, nedojde se k němu

        Dim destination As New List(Of Point)  'kam pude
        Dim pozice As Point = target
        While (pozice <> start)
            destination.Add(pozice)

            Try
                If delky(pozice.Y)(pozice.X - 1) < delky(pozice.Y)(pozice.X) And delky(pozice.Y)(pozice.X - 1) > -1 Then
                    pozice.X = pozice.X - 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try
            Try
                If delky(pozice.Y)(pozice.X + 1) < delky(pozice.Y)(pozice.X) And delky(pozice.Y)(pozice.X + 1) > -1 Then
                    pozice.X = pozice.X + 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try
            Try
                If delky(pozice.Y - 1)(pozice.X) < delky(pozice.Y)(pozice.X) And delky(pozice.Y - 1)(pozice.X) > -1 Then
                    pozice.Y = pozice.Y - 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try
            Try
                If delky(pozice.Y + 1)(pozice.X) < delky(pozice.Y)(pozice.X) And delky(pozice.Y + 1)(pozice.X) > -1 Then
                    pozice.Y = pozice.Y + 1
                    Continue While
                End If
            Catch ex As Exception
                'pokud bod neexistuje dál je to chytaný v Catch
            End Try

        End While

        destination.Add(start)
        ' The count includes both the start and the target cell, so it is steps plus one: a
        ' treasure two moves away gives 3, and the current cell itself gives 1. A cell that
        ' cannot be reached gives Integer.MaxValue, which no move check passes.
        Return destination.Count
    End Function

    Private Sub autopilotAll_Click(sender As Object, e As EventArgs) Handles autopilotAll.Click
        ' After the game ends the map is cleared, so the next autopilot call throws on it and
        ' exits this loop.
        While Not IsNothing(idHry)
            Try
                btnAutopilot_Click(Nothing, Nothing)
            Catch ex As Exception
                Exit While
            End Try
            Refresh()  'jinak to nepřekreslí zmenu, protoze controls paint je ve vlákne který zastavim (taky pouziva paint computer u zakladni :-))
        End While
    End Sub


    Private Function pocetTahuProMe() As Integer
        If IsNothing(protivnik) Then
            Return pocetTahu
        Else
            ' With an opponent only half the moves count. Assigning the Double result to Integer
            ' rounds half to even: 7 moves gives 4 and 5 gives 2.
            Return pocetTahu / 2
        End If
    End Function
End Class
