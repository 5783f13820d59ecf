Namespace minesweeper
Public Class Minesweeper
    ''' <summary>
    ''' Y is the row count and X the column count. The defaults match the Expert preset, which the
    ''' menu and CompareScore also recognise.
    ''' </summary>
    Public intGameSizeY As Integer = 16
    Public intGameSizeX As Integer = 30
    Public intMineCount As Integer = 99
    ''' <summary>
    ''' Mine hits allowed per game. 0 ends the game on the first hit, n ends it on the nth hit, and
    ''' -1 never ends it. Highscores are only recorded when it is 0.
    ''' </summary>
    Public intContinues As Integer = 0
    ''' <summary>
    ''' Side of each square cell button in pixels. Cells are placed intButtonSize - 1 apart, so
    ''' neighbours overlap by one pixel.
    ''' </summary>
    Public intButtonSize As Integer = 20

    ''' <summary>
    ''' Starts equal to the mine count. It drops for each flag placed and each mine hit, and it can
    ''' go negative.
    ''' </summary>
    Dim intFlagsCount As Integer = intMineCount
    ''' <summary>
    ''' Holds "x" for a mine and stays Nothing otherwise, which VB string comparison treats as equal
    ''' to "". The first index is the column and the second is the row.
    ''' </summary>
    Dim gameBoard(,) As String
    Dim intBaseMargin As Integer = 7
    ''' <summary>
    ''' Elapsed seconds as displayed. It starts at 1 so the first second shows as 001, and
    ''' CompareScore writes it as the score.
    ''' </summary>
    Dim intTotalTime As Integer = 1
    ''' <summary>
    ''' Despite its name, this counts the mine hits so far in the game. InitGame resets it to 0.
    ''' </summary>
    Dim intContinuesLeft As Integer = intContinues
    ''' <summary>
    ''' Every unopened cell shares this one image instance, so the Is checks elsewhere test for this
    ''' exact object. Flag and hint images never match it.
    ''' </summary>
    Dim imgUnopened As Image = My.Resources.unopened

    ''' <summary>
    ''' Stays False until the first cell is opened. While it is False, a mine under the clicked cell
    ''' is moved elsewhere.
    ''' </summary>
    Dim blnGameStarted As Boolean = False
    ''' <summary>
    ''' Cells opened this game, including mines hit when continues are allowed. The win check
    ''' subtracts those hits back out.
    ''' </summary>
    Dim intOpened As Integer = 0

    ''' <summary>
    ''' VB array bounds are upper indices, so the board has (x + 1) by (y + 1) entries. It is then
    ''' seeded with intMineCount mines.
    ''' </summary>
    Function GenerateBoard(x As Integer, y As Integer) As String(,)
        Dim arrNewBoard(x, y) As String
        AddMines(intMineCount, arrNewBoard)
        Return arrNewBoard
    End Function

    Private Sub AddMines(intMax As Integer, ByRef strBoard(,) As String)
        Dim rand As New Random
        ' Each pass puts one mine on a random unmined cell. A repeated position undoes the
        ' increment of i, so that pass is retried. intMax must not exceed the number of cells
        ' still unmined, or the retries never finish. Positions come from intGameSizeX (first
        ' index, column) and intGameSizeY (second index, row).
        For i = 1 To intMax
            Dim x As Integer = rand.Next(0, intGameSizeX)
            Dim y As Integer = rand.Next(0, intGameSizeY)
            If strBoard(x, y) <> "x" Then
                strBoard(x, y) = "x"
            Else
                i -= 1
            End If
        Next
    End Sub

    Function ValidCoord(x As Integer, y As Integer) As Boolean
        ' x is a row checked against intGameSizeY, and y is a column checked against intGameSizeX,
        ' matching the button names. With 16 rows and 30 columns, (15, 29) passes and (16, 0)
        ' fails.
        Return x >= 0 And y >= 0 And x <= intGameSizeY - 1 And y <= intGameSizeX - 1
    End Function

    ''' <summary>
    ''' Spreads outward from a cell that has no neighbouring mines. Each valid, unopened, unflagged
    ''' pair from HM.GetCoords is counted, then either shown as its number or, at zero, opened
    ''' recursively. The caller counts the starting cell, not this method.
    ''' </summary>
    Private Sub OpenEmpty(x As Integer, y As Integer)
        Dim arrSurrounding As Integer(,) = HM.GetCoords(x, y)
        ' Marking this cell first takes it off imgUnopened. The recursion then cannot return to
        ' it, so each cell is counted at most once.
        With CType(Controls.Find("btnX" & x & "Y" & y, True)(0), Button)
            .BackgroundImage = My.Resources.mhint0 'empty hint
            .Enabled = False
        End With

        For i = UBound(arrSurrounding) To 0 Step -1
            If ValidCoord(arrSurrounding(i, 0), arrSurrounding(i, 1)) = True Then
                Dim XValue As Integer = arrSurrounding(i, 0)
                Dim YValue As Integer = arrSurrounding(i, 1)
                With CType(Controls.Find("btnX" & arrSurrounding(i, 0) & "Y" & arrSurrounding(i, 1), True)(0), Button)
                    ' The Is test matches only cells that are neither opened nor flagged. Text " "
                    ' marks a flag, so flagged cells stay closed during the spread.
                    If .BackgroundImage Is imgUnopened And .Text <> " " Then
                        Dim intSurrounding As Integer = CheckSurounding(XValue, YValue)
                        Select Case intSurrounding
                            Case 0
                                intOpened += 1
                                ' intOpened is increased before recursing because the recursive
                                ' call does not count the cell it starts from.
                                OpenEmpty(arrSurrounding(i, 0), arrSurrounding(i, 1))
                            Case Is <> 0
                                intOpened += 1
                                ' The hint image is chosen by name; for example, 3 surrounding
                                ' mines gives "mhint3".
                                .BackgroundImage = My.Resources.ResourceManager.GetObject("mhint" & intSurrounding)
                                .Enabled = False
                        End Select
                    End If
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts "x" entries at the valid pairs from HM.GetCoords. x is a row and y a column, so each
    ''' board lookup puts the column index first.
    ''' </summary>
    Function CheckSurounding(x As Integer, y As Integer) As Integer
        Dim arrSurrounding As Integer(,) = HM.GetCoords(x, y)
        Dim intMinesFound As Integer = 0
        For i = UBound(arrSurrounding) To 0 Step -1
            If ValidCoord(arrSurrounding(i, 0), arrSurrounding(i, 1)) = True Then
                If gameBoard(arrSurrounding(i, 1), arrSurrounding(i, 0)) = "x" Then
                    intMinesFound += 1
                End If
            End If
        Next
        Return intMinesFound
    End Function

    ''' <summary>
    ''' Only shows the pressed face. Cell_MouseUp restores the smiley unless the game ended during
    ''' that click.
    ''' </summary>
    Private Sub Cell_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            btnStart.Image = My.Resources.openmouth
        End If
    End Sub

    ''' <summary>
    ''' A right release toggles a flag; any other button opens the cell. Names encode row then
    ''' column, so "btnX3Y12" gives row 3 and column 12 from its two digit runs.
    ''' </summary>
    Private Sub Cell_MouseUp(sender As Object, e As MouseEventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        If e.Button = MouseButtons.Right Then
            ' A single space in Text is the flag marker that other methods test for; empty means
            ' unflagged.
            btn.Text = If(btn.Text = "", " ", "") 'toggle flag
            If btn.Text = "" Then btn.BackgroundImage = imgUnopened : intFlagsCount += 1 Else btn.BackgroundImage = My.Resources.flag : intFlagsCount -= 1
            UpdateFlags()
        Else
            If btn.Text <> " " Then
                ' The clock starts on the first opening click of a game and ticks once per second.
                If tmrTimer.Enabled = False Then tmrTimer.Interval = 1000 : tmrTimer.Start()
                Dim arrLocation As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(btn.Name, "\d+")
                Dim intBtnX As Integer = CInt(arrLocation(0).Value)
                Dim intBtnY As Integer = CInt(arrLocation(1).Value)
                ' First-click protection. AddMines adds one mine, skipping this cell because it
                ' already holds one. This cell is then cleared, so the mine total stays the same.
                If blnGameStarted = False AndAlso gameBoard(intBtnY, intBtnX) = "x" Then
                    AddMines(1, gameBoard)
                    gameBoard(intBtnY, intBtnX) = ""
                End If
                If gameBoard(intBtnY, intBtnX) = "x" Then 'mine
                    btn.BackgroundImage = My.Resources.mineclicked
                    ' A revealed mine needs no flag, so the counter drops. With intContinues 2,
                    ' the first hit continues and the second ends the game.
                    intContinuesLeft += 1
                    intFlagsCount -= 1
                    UpdateFlags()
                    If intContinuesLeft >= intContinues And intContinues <> -1 Then
                        EndGame() : Exit Sub 'game over
                    End If
                Else
                    Dim strHint As String
                    Dim intSurrounding As Integer = CheckSurounding(intBtnX, intBtnY)
                    If intSurrounding > 0 Then
                        strHint = "mhint" & intSurrounding
                        btn.BackgroundImage = My.Resources.ResourceManager.GetObject(strHint)
                    Else
                        OpenEmpty(intBtnX, intBtnY)
                        btn.BackgroundImage = My.Resources.mhint0
                    End If
                End If
                ' Counts the clicked cell, whether it is mine-free or a mine the player survived.
                intOpened += 1
                btn.Enabled = False
                blnGameStarted = True
                ' For 8×8 with 10 mines there are 54 mine-free cells, so after 2 survived hits
                ' this fires when intOpened reaches 56.
                If intOpened - intContinuesLeft = Me.intGameSizeX * Me.intGameSizeY - intMineCount Then
                    WinGame() : Exit Sub
                End If
            End If
            ' Also reached after a left release on a flagged cell, so the face resets even when
            ' nothing opens.
            btnStart.Image = My.Resources.smiley
        End If
    End Sub

    ''' <summary>
    ''' Scores live in minesweeperData.txt: three lines for Beginner, Intermediate and Expert, each
    ''' "time,date,name". The file must exist with all three lines, or the read or Split fails. A
    ''' best time of 0 means the slot is empty. A lower time prompts for a name, and the whole file
    ''' is rewritten with the other two lines copied back. Custom sizes match no branch.
    ''' </summary>
    Private Sub CompareScore()
        If intContinues <> 0 Then Exit Sub 'Don't count if instant fail isn't on
        Dim R As System.IO.StreamReader
        R = System.IO.File.OpenText("minesweeperData.txt")
        Dim Line1 As String = R.ReadLine()
        Dim Line2 As String = R.ReadLine()
        Dim Line3 As String = R.ReadLine()
        R.Close()

        If intGameSizeX = 8 And intGameSizeY = 8 And intMineCount = 10 Then 'Beginner
            Dim arrScoreData() As String = Line1.Split(",")
            Dim intCurrentBestScore As Integer = CInt(arrScoreData(0))

            If intCurrentBestScore > intTotalTime Or intCurrentBestScore = 0 Then
                ' Commas are removed from the name so the line still splits into exactly three
                ' fields.
                Dim strName As String = InputBox("Input name", "New Highscore!").Replace(",", "")
                Dim dateNow As String = Date.Now.ToShortDateString
                Dim strToWrite As String = intTotalTime.ToString

                Dim WriteNewScore As New System.IO.StreamWriter("minesweeperData.txt", False)
                WriteNewScore.WriteLine(strToWrite & "," & dateNow & "," & strName)
                WriteNewScore.WriteLine(Line2)
                WriteNewScore.WriteLine(Line3)
                WriteNewScore.Close()

            End If
        ElseIf intGameSizeX = 16 And intGameSizeY = 16 And intMineCount = 40 Then 'Intermediate
            Dim arrScoreData() As String = Line2.Split(",")
            Dim intCurrentBestScore As Integer = CInt(arrScoreData(0))

            If intCurrentBestScore > intTotalTime Or intCurrentBestScore = 0 Then
                Dim strName As String = InputBox("Input name", "New Highscore!").Replace(",", "")
                Dim dateNow As String = Date.Now.ToShortDateString
                Dim strToWrite As String = intTotalTime.ToString

                Dim WriteNewScore As New System.IO.StreamWriter("minesweeperData.txt", False)
                WriteNewScore.WriteLine(Line1)
                WriteNewScore.WriteLine(strToWrite & "," & dateNow & "," & strName)
                WriteNewScore.WriteLine(Line3)
                WriteNewScore.Close()

            End If
        ElseIf intGameSizeX = 30 And intGameSizeY = 16 And intMineCount = 99 Then 'Expert
            Dim arrScoreData() As String = Line3.Split(",")
            Dim intCurrentBestScore As Integer = CInt(arrScoreData(0))

            If intCurrentBestScore > intTotalTime Or intCurrentBestScore = 0 Then
                Dim strName As String = InputBox("Input name", "New Highscore!").Replace(",", "")
                Dim dateNow As String = Date.Now.ToShortDateString
                Dim strToWrite As String = intTotalTime.ToString

                Dim WriteNewScore As New System.IO.StreamWriter("minesweeperData.txt", False)
                WriteNewScore.WriteLine(Line1)
                WriteNewScore.WriteLine(Line2)
                WriteNewScore.WriteLine(strToWrite & "," & dateNow & "," & strName)
                WriteNewScore.Close()

            End If
        End If
    End Sub

    Private Sub WinGame()
        ' On a win, every cell still showing imgUnopened is a mine, so each gets a flag and the
        ' counter drops to 0. CompareScore runs after the message box closes, using the time when
        ' the timer stopped.
        btnStart.Image = My.Resources.win
        pnlGame.Enabled = False
        tmrTimer.Stop()
        For y = 0 To intGameSizeY - 1
            For x = 0 To intGameSizeX - 1
                ' Names are "btnX" & row & "Y" & column, so y here is the row.
                With CType(Controls.Find("btnX" & y & "Y" & x, True)(0), Button)
                    If .BackgroundImage Is imgUnopened Then
                        .BackgroundImage = My.Resources.flag
                    End If
                End With
            Next
        Next
        intFlagsCount = 0
        UpdateFlags()
        MessageBox.Show("You Win!")
        CompareScore()
    End Sub

    Private Sub EndGame()
        ' Shows the board after a loss. Flagged cells without a mine show nomine and unflagged
        ' mines show mine. Other cells keep their image, including the clicked mine and correctly
        ' flagged mines.
        btnStart.Image = My.Resources.gameover
        pnlGame.Enabled = False
        tmrTimer.Stop()
        For y = 0 To intGameSizeY - 1
            For x = 0 To intGameSizeX - 1
                With CType(Controls.Find("btnX" & y & "Y" & x, True)(0), Button)
                    If gameBoard(x, y) = "" And .Text = " " Then
                        .BackgroundImage = My.Resources.nomine
                    ElseIf gameBoard(x, y) = "x" And .BackgroundImage Is imgUnopened Then
                        .BackgroundImage = My.Resources.mine
                    End If
                End With
            Next
        Next
    End Sub

    Sub SizeGame()
        Dim intHeaderMargin As Integer = 1
        ' With 20 px buttons this is 2 + CInt(0) = 2, and 30 px gives 12. Expert at 20 px then
        ' yields a width of 31*19 - 2 + 14 + 6 = 607 and a height of 16*19 + 117 + 14 = 435.
        Dim intCalcThing As Integer = 2 + CInt(((intButtonSize / 10) - 2) * 10)
        Dim intVisibleHeader = 117
        Dim intScrollBarMargin = 17
        Dim intGameWallMargin = 2

        Dim intGameWidth As Integer = ((intGameSizeX + 1) * (intButtonSize - intHeaderMargin)) - intCalcThing + intBaseMargin * 2 + intGameWallMargin * 3
        Dim intGameHeight As Integer = ((intGameSizeY) * (intButtonSize - intHeaderMargin)) + intVisibleHeader + intBaseMargin * 2

        Me.Width = intGameWidth
        Me.Height = intGameHeight

        pnlMain.Width = Me.Width - intScrollBarMargin - intBaseMargin * 2
        pnlGame.Width = Me.Width - intScrollBarMargin - intBaseMargin * 2
        pnlGame.Height = intGameHeight - intVisibleHeader - 9

        pnlMain.Left = intBaseMargin
        pnlGame.Left = intBaseMargin
        pnlTime.Left = pnlGame.Width - pnlTime.Width - 9
        pnlFlags.Left = 5

        btnStart.Left = CInt(pnlMain.Width / 2) - CInt(btnStart.Width / 2) - 2
    End Sub

    Public Sub StyleButton(ByRef btn As Button)
        ' The imgUnopened instance set here is what the later Is checks rely on.
        btn.BackgroundImage = imgUnopened
        btn.BackgroundImageLayout = ImageLayout.Stretch
        btn.FlatStyle = FlatStyle.Flat
        btn.ForeColor = Drawing.SystemColors.ControlDarkDark
    End Sub

    ''' <summary>
    ''' Starts a new game with the current settings: a new mine layout, counters and clock reset,
    ''' then the grid is rebuilt or reused. blnForceUpdate forces a rebuild even when the button
    ''' count matches, since different row and column sizes can give the same count.
    ''' </summary>
    Public Sub InitGame(Optional blnForceUpdate As Boolean = False)
        gameBoard = GenerateBoard(intGameSizeX, intGameSizeY)
        btnStart.Image = My.Resources.smiley
        pnlGame.Enabled = True
        blnGameStarted = False
        intOpened = 0
        intTotalTime = 1
        intContinuesLeft = 0
        tmrTimer.Stop()
        intFlagsCount = intMineCount

        Dim intCurrentBtns As Integer = pnlGame.Controls.Count
        If intCurrentBtns <> intGameSizeX * intGameSizeY Or blnForceUpdate Then
            ' Disposing a control removes it from the panel's collection, so the loop runs
            ' backward to keep the remaining indices valid.
            For i = pnlGame.Controls.Count - 1 To 0 Step -1 : pnlGame.Controls(i).Dispose() : Next
            pnlGame.Controls.Clear()
            For row = 0 To intGameSizeY - 1
                For col = 0 To intGameSizeX - 1
                    Dim btn As New Button
                    btn.Top = row * (intButtonSize - 1)
                    btn.Left = col * (intButtonSize - 1)
                    btn.Size = New Size(intButtonSize, intButtonSize)
                    btn.Name = "btnX" & row & "Y" & col
                    StyleButton(btn)
                    pnlGame.Controls.Add(btn)
                    ' Handlers are attached only to new buttons; reused buttons keep theirs.
                    AddHandler btn.MouseUp, AddressOf Cell_MouseUp
                    AddHandler btn.MouseDown, AddressOf Cell_MouseDown
                Next
            Next
        Else
            For Each btn As Button In pnlGame.Controls
                btn.BackgroundImage = imgUnopened
                ' Clearing Text also removes any flags left from the last game.
                btn.Text = ""
                btn.Enabled = True
            Next
        End If

        SizeGame()
        UpdateFlags()
        UpdateTimer()
        pnlGame.SendToBack()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnStart.FlatAppearance.BorderSize = 0
        InitGame(False)
        ' SizeGame never sets Top, so this one-time shift lasts through later InitGame calls.
        pnlMain.Top += intBaseMargin
        pnlGame.Top += intBaseMargin
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        InitGame(False)
    End Sub

    Private Sub UpdateFlags()
        Dim arrFlagDigits() As Char
        ' There are three digit slots, with the left ones zero-filled: 7 shows 0,0,7 and 42 shows
        ' 0,4,2. A count of 1000 or more shows 999. A negative count shows its digits after the
        ' minus, so -7 shows -,0,7, and below -99 it shows -99.
        If intFlagsCount < 1000 And intFlagsCount >= -99 Then
            arrFlagDigits = Math.Abs(intFlagsCount).ToString.ToCharArray
        ElseIf intFlagsCount < -99 Then
            arrFlagDigits = {"9"c, "9"c}
        Else
            arrFlagDigits = {"9"c, "9"c, "9"c}
        End If

        HM.ChangeImage(picFlags1, "_0")
        HM.ChangeImage(picFlags2, "_0")
        If arrFlagDigits.Length > 2 Then HM.ChangeImage(picFlags1, "_" & arrFlagDigits(0))
        If arrFlagDigits.Length > 1 Then HM.ChangeImage(picFlags2, "_" & arrFlagDigits(arrFlagDigits.Length - 2))
        HM.ChangeImage(picFlags3, "_" & arrFlagDigits(arrFlagDigits.Length - 1))
        If intFlagsCount < 0 Then HM.ChangeImage(picFlags1, "minus")
    End Sub

    Private Sub UpdateTimer()
        ' At 1000 seconds the timer stops without redrawing, so the display stays at 999.
        If intTotalTime >= 1000 Then tmrTimer.Stop() : Exit Sub
        Dim arrTimeDigits As Char() = intTotalTime.ToString.ToCharArray

        HM.ChangeImage(picTimer1, "_0")
        HM.ChangeImage(picTimer2, "_0")
        If arrTimeDigits.Length > 2 Then HM.ChangeImage(picTimer1, "_" & arrTimeDigits(0))
        If arrTimeDigits.Length > 1 Then HM.ChangeImage(picTimer2, "_" & arrTimeDigits(arrTimeDigits.Length - 2))
        HM.ChangeImage(picTimer3, "_" & arrTimeDigits(arrTimeDigits.Length - 1))
    End Sub

    Private Sub tmrTimer_Tick(sender As Object, e As EventArgs) Handles tmrTimer.Tick
        intTotalTime += 1
        UpdateTimer()
    End Sub

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    Private Sub mnuFileOptions_Click(sender As Object, e As EventArgs) Handles mnuFileOptions.Click
        Dim optFrm As New OptionsForm
        ' Show is non-modal, so the game stays usable while the options window is open.
        optFrm.Show()
    End Sub

    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click
        Dim aboutForm As New AboutForm
        aboutForm.ShowDialog()
    End Sub

    Private Sub mnuFileBeginner_Click(sender As Object, e As EventArgs) Handles mnuFileBeginner.Click
        ' This preset and the two below are the only sizes CompareScore records. InitGame(True)
        ' forces the grid to be rebuilt.
        intGameSizeY = 8
        intGameSizeX = 8
        intMineCount = 10
        InitGame(True)
    End Sub

    Private Sub mnuFileIntermediate_Click(sender As Object, e As EventArgs) Handles mnuFileIntermediate.Click
        intGameSizeY = 16
        intGameSizeX = 16
        intMineCount = 40
        InitGame(True)
    End Sub

    Private Sub mnuFileExpert_Click(sender As Object, e As EventArgs) Handles mnuFileExpert.Click
        intGameSizeY = 16
        intGameSizeX = 30
        intMineCount = 99
        InitGame(True)
    End Sub

    Private Sub mnuFileHighscores_Click(sender As Object, e As EventArgs) Handles mnuFileHighscores.Click
        Dim highscoreForm As New HighscoreForm
        highscoreForm.Show()
    End Sub
End Class
End Namespace
