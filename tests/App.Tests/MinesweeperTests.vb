Imports minesweeper

''' <summary>
''' The tests drive the game through its own mouse handlers and menu items, and most lay the Wall
''' mines first, so every count and cascade checked below is fixed rather than random.
''' </summary>
Public NotInheritable Class MinesweeperTests
    Implements IDisposable

    ''' <summary>
    ''' This is read when the instance is built, before the constructor moves into the temporary
    ''' folder, so Dispose can return there.
    ''' </summary>
    ReadOnly before As String = Directory.GetCurrentDirectory()

    ''' <summary>Each test runs in a folder of its own, where the game keeps minesweeperData.txt.</summary>
    Public Sub New()
        ' A fresh folder per test means each test starts without minesweeperData.txt unless it
        ' writes one; the working directory is shared by the whole process, which is why test
        ' parallelization is disabled.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(before)
    End Sub

    ''' <summary>Beginner's ten mines: all of column 4, and two in the corners of column 7.</summary>
    Shared Function Wall(column As Integer, row As Integer) As Boolean
        ' AndAlso binds tighter than OrElse, so this reads column 4, or column 7 in row 0 or 7: 8
        ' + 2 = 10 mines, the Beginner count.
        Return column = 4 OrElse column = 7 AndAlso (row = 0 OrElse row = 7)
    End Function

    ''' <summary>
    ''' These are the three digit images of the mine counter, hundreds first; below zero the first
    ''' digit shows "minus".
    ''' </summary>
    Shared Function Flags(form As minesweeper.Minesweeper) As String()
        Return {Shown(form.picFlags1), Shown(form.picFlags2), Shown(form.picFlags3)}
    End Function

    Shared Function MineCount(board As String(,)) As Integer
        ' Nothing cells, including the spare index-8 row and column, never equal "x", so only laid
        ' mines are counted.
        Return board.Cast(Of String)().Count(Function(s) s = "x")
    End Function

    <Fact>
    Public Sub ALeftClickOpensANumberOrAnEmptyRegionAndStartsTheTimer()
        ' Cell takes row then column, while Wall and the board take column then row.
        Dim form = Open(8, 8, 10)
        Mines(form, AddressOf Wall)
        Assert.False(form.tmrTimer.Enabled)
        ' Row 2, column 5 touches column 4 in rows 1, 2 and 3, hence three mines.
        Click(Cell(form, 2, 5), MouseButtons.Left)
        Assert.Equal("mhint3", Shown(Cell(form, 2, 5)))
        Assert.False(Cell(form, 2, 5).Enabled)
        Assert.True(form.tmrTimer.Enabled)
        Assert.Equal("unopened", Shown(Cell(form, 2, 6)))
        ' Column 1 has no mined neighbours, so the opening spreads over columns 0 to 2 and stops
        ' at column 3, whose cells border column 4.
        Click(Cell(form, 2, 1), MouseButtons.Left)
        For row = 0 To 7
            For column = 0 To 2
                Assert.Equal("mhint0", Shown(Cell(form, row, column)))
                Assert.False(Cell(form, row, column).Enabled)
            Next
        Next
        ' Column 3, row 0 touches only rows 0 and 1 of column 4, giving 2; row 4 touches rows 3, 4
        ' and 5, giving 3.
        Assert.Equal("mhint2", Shown(Cell(form, 0, 3)))
        Assert.Equal("mhint3", Shown(Cell(form, 4, 3)))
        Assert.Equal("unopened", Shown(Cell(form, 4, 4)))
        Assert.Equal("smiley", form.btnStart.Image.Tag)
    End Sub

    <Fact>
    Public Sub TheFirstClickIsNeverAMine()
        Dim form = Open(8, 8, 10)
        Mines(form, AddressOf Wall)
        ' Column 4, row 3 is a Wall mine, so this first click must move the mine elsewhere while
        ' keeping ten mines.
        Click(Cell(form, 3, 4), MouseButtons.Left)
        Dim board As String(,) = Field(form, "gameBoard")
        Assert.NotEqual("x", board(4, 3))
        Assert.Equal(10, MineCount(board))
        Assert.StartsWith("mhint", Shown(Cell(form, 3, 4)))
        Assert.True(form.pnlGame.Enabled)
    End Sub

    <Fact>
    Public Sub ARightClickFlagsAndUnflagsAndTheCounterShowsAMinusBelowZero()
        Dim form = Open(8, 8, 10)
        Dim corner = Cell(form, 0, 0)
        ' Flagging one of ten mines shows 009, and a left click on a flag neither opens the cell
        ' nor starts the timer.
        Click(corner, MouseButtons.Right)
        Assert.Equal("flag", Shown(corner))
        Assert.Equal({"_0", "_0", "_9"}, Flags(form))
        Click(corner, MouseButtons.Left)
        Assert.True(corner.Enabled)
        Assert.False(form.tmrTimer.Enabled)
        Click(corner, MouseButtons.Right)
        Assert.Equal("unopened", Shown(corner))
        Assert.Equal({"_0", "_1", "_0"}, Flags(form))
        ' Sixteen more flags take the counter from 10 to -6, shown as a minus and the digits 0 and
        ' 6.
        For column = 0 To 7
            Click(Cell(form, 1, column), MouseButtons.Right)
            Click(Cell(form, 2, column), MouseButtons.Right)
        Next
        Assert.Equal({"minus", "_0", "_6"}, Flags(form))
    End Sub

    <Fact>
    Public Sub AMineEndsTheGameAfterTheContinuesSetInOptions()
        Dim form = Open(8, 8, 10)
        Dim options As New OptionsForm
        options.Show()
        options.radTimes.Checked = True
        options.nudContinues.Value = 2
        options.btnOk.PerformClick()
        ' Choosing two continues in Options stores 3 here, one more than the number chosen.
        Assert.Equal(3, form.intContinues)
        Mines(form, AddressOf Wall)
        Click(Cell(form, 0, 0), MouseButtons.Right)
        Click(Cell(form, 1, 4), MouseButtons.Right)
        ' The first left click opens a safe 3, so the later clicks on column 4 hit real mines and
        ' are not moved by the first-click rule.
        Click(Cell(form, 2, 5), MouseButtons.Left)
        Click(Cell(form, 3, 4), MouseButtons.Left)
        ' This second mine leaves the panel enabled; the third mine, clicked below, ends the game
        ' with intContinues at 3.
        Click(Cell(form, 4, 4), MouseButtons.Left)
        Assert.Equal("mineclicked", Shown(Cell(form, 4, 4)))
        Assert.True(form.pnlGame.Enabled)
        Click(Cell(form, 5, 4), MouseButtons.Left)
        Assert.False(form.pnlGame.Enabled)
        Assert.False(form.tmrTimer.Enabled)
        Assert.Equal("gameover", form.btnStart.Image.Tag)
        ' At the end, unflagged mines show as mines, correct flags stay, the wrong flag at column
        ' 0, row 0 shows "nomine", and untouched safe cells stay unopened.
        Assert.Equal("mine", Shown(Cell(form, 6, 4)))
        Assert.Equal("flag", Shown(Cell(form, 1, 4)))
        Assert.Equal("nomine", Shown(Cell(form, 0, 0)))
        Assert.Equal("unopened", Shown(Cell(form, 0, 1)))
    End Sub

    <Fact>
    Public Sub OptionsShowsTheContinuesChosenAndOkWithoutAChangeKeepsThem()
        Dim form = Open(8, 8, 10)
        Dim options As New OptionsForm
        options.Show()
        options.radTimes.Checked = True
        options.nudContinues.Value = 2
        options.btnOk.PerformClick()
        ' Reopening Options twice without changes must show 2 again and keep 3, so OK does not add
        ' one on each pass.
        For Each time In {1, 2}
            options = New OptionsForm
            options.Show()
            Assert.Equal(2D, options.nudContinues.Value)
            options.btnOk.PerformClick()
        Next
        Assert.Equal(3, form.intContinues)
    End Sub

    <Fact>
    Public Sub AWinSaysSoAndABetterTimeOnAPresetBoardTakesAName()
        ' The lines are Beginner, Intermediate and Expert in that order; a time of 0 counts as no
        ' record, so any Beginner win beats it.
        File.WriteAllLines("minesweeperData.txt", {"0,00/00/0000,Anonymous", "4,01/01/2020,Bo", "0,00/00/0000,Anonymous"})
        Dim form = Open(8, 8, 10)
        Mines(form, AddressOf Wall)
        Dim said = Answering(
            Sub()
                For row = 0 To 7
                    For column = 0 To 7
                        ' Enabled skips cells already opened by an earlier cascade, and Wall skips
                        ' the mines, so the last safe click wins the game.
                        If Not Wall(column, row) AndAlso Cell(form, row, column).Enabled Then Click(Cell(form, row, column), MouseButtons.Left)
                    Next
                Next
            End Sub, "Te,ster")
        ' The second entry is the InputBox title, shown because the Beginner record was 0.
        Assert.Equal({"You Win!", "New Highscore!"}, said)
        ' The comma in "Te,ster" is dropped so the line keeps its three comma-separated fields,
        ' and only the Beginner line changes.
        Assert.Equal({"1," & Date.Now.ToShortDateString & ",Tester", "4,01/01/2020,Bo", "0,00/00/0000,Anonymous"}, File.ReadAllLines("minesweeperData.txt"))
        Assert.Equal("win", form.btnStart.Image.Tag)
        ' Winning flags the remaining mines, such as column 7, row 7, so the counter reads 000.
        Assert.Equal("flag", Shown(Cell(form, 7, 7)))
        Assert.Equal({"_0", "_0", "_0"}, Flags(form))
        Assert.False(form.pnlGame.Enabled)
    End Sub

    <Fact>
    Public Sub TheSmileyStartsANewGame()
        Dim form = Open(8, 8, 10)
        Mines(form, AddressOf Wall)
        Dim played As String(,) = Field(form, "gameBoard")
        Click(Cell(form, 2, 1), MouseButtons.Left)
        Click(Cell(form, 0, 7), MouseButtons.Right)
        ' The smiley button must replace the board array, lay ten new mines, reset every cell and
        ' the counter, and stop the timer.
        form.btnStart.PerformClick()
        Assert.NotSame(played, Field(form, "gameBoard"))
        Assert.Equal(10, MineCount(Field(form, "gameBoard")))
        Assert.All(form.pnlGame.Controls.Cast(Of Button)(), Sub(b) Assert.True(b.Enabled AndAlso b.Text = "" AndAlso Shown(b) = "unopened"))
        Assert.False(form.tmrTimer.Enabled)
        Assert.Equal({"_0", "_1", "_0"}, Flags(form))
    End Sub

    <Theory>
    <InlineData("mnuFileBeginner", 8, 8, 10, 189)>
    <InlineData("mnuFileIntermediate", 16, 16, 40, 341)>
    <InlineData("mnuFileExpert", 30, 16, 99, 607)>
    Public Sub TheFileMenuSetsTheLevels(item As String, columns As Integer, rows As Integer, mines As Integer, width As Integer)
        ' 32 by 8 has as many cells as Intermediate, but another shape.
        Dim form = Open(32, 8, 12)
        ' Designer menu items are Friend WithEvents members, which VB exposes as properties, so
        ' they are found with GetProperty and NonPublic.
        CType(form.GetType().GetProperty(item, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), ToolStripMenuItem).PerformClick()
        Assert.Equal({columns, rows, mines}, {form.intGameSizeX, form.intGameSizeY, form.intMineCount})
        ' The panel must hold exactly columns × rows buttons, for example 30 × 16 = 480 for
        ' Expert, with none left over from the 32 by 8 board.
        Assert.Equal(columns * rows, form.pnlGame.Controls.Count)
        Assert.NotNull(Cell(form, rows - 1, columns - 1))
        Assert.Equal(mines, MineCount(Field(form, "gameBoard")))
        ' The expected widths grow by 19 pixels per column: 189 + 8 × 19 = 341, and 341 + 14 × 19
        ' = 607.
        Assert.Equal(width, form.Width)
    End Sub

    <Fact>
    Public Sub OptionsOkRestartsTheGameWithItsSettingsAndCapsMinesAt90Percent()
        Dim form = Open(8, 8, 10)
        Dim options As New OptionsForm
        options.Show()
        ' Options opens showing the current board's width of 8.
        Assert.Equal(8D, options.nudWidth.Value)
        options.nudHeight.Value = 10
        options.nudWidth.Value = 12
        ' 200 mines on 12 × 10 = 120 cells are capped at 90 percent, which is 108; size index 1
        ' gives 30-pixel buttons, and Infinite stores -1 continues.
        options.nudMines.Value = 200
        options.cboSize.SelectedIndex = 1
        options.radInfinite.Checked = True
        options.btnOk.PerformClick()
        Assert.True(options.IsDisposed)
        Assert.Equal({12, 10, 108, -1, 30}, {form.intGameSizeX, form.intGameSizeY, form.intMineCount, form.intContinues, form.intButtonSize})
        Assert.Equal(120, form.pnlGame.Controls.Count)
        Assert.Equal(New Drawing.Size(30, 30), Cell(form, 9, 11).Size)
        Assert.Equal(108, MineCount(Field(form, "gameBoard")))
    End Sub

    <Fact>
    Public Sub HighscoresShowsResetsAndMakesAMissingOrBrokenFileAnew()
        Dim anew = Enumerable.Repeat("0,00/00/0000,Anonymous", 3)
        File.WriteAllLines("minesweeperData.txt", {"12,01/02/2020,Ann", "0,00/00/0000,Anonymous", "99,03/04/2021,Cy"})
        Dim form = Open(8, 8, 10)
        form.mnuFileHighscores.PerformClick()
        Dim scores = Application.OpenForms.OfType(Of HighscoreForm)().Single()
        ' Beginner's fields come from the first line of the file, and the Expert name comes from
        ' the third.
        Assert.Equal({"12", "01/02/2020", "Ann", "Cy"}, {scores.lblBeginnerScore.Text, scores.lblBeginnerDate.Text, scores.lblBeginnerName.Text, scores.lblExpertName.Text})
        scores.btnReset.PerformClick()
        Assert.Equal(anew, File.ReadAllLines("minesweeperData.txt"))
        Assert.Equal({"0", "Anonymous"}, {scores.lblBeginnerScore.Text, scores.lblExpertName.Text})
        scores.btnClose.PerformClick()
        Assert.True(scores.IsDisposed)

        ' Both a missing file and one that doesn't parse must be replaced by the three default
        ' lines when the form opens.
        For Each damage As Action In {Sub() File.Delete("minesweeperData.txt"), Sub() File.WriteAllText("minesweeperData.txt", "broken")}
            damage()
            Using again As New HighscoreForm
                again.Show()
            End Using
            Assert.Equal(anew, File.ReadAllLines("minesweeperData.txt"))
        Next
    End Sub

    <Fact>
    Public Sub HelpAboutOpensTheAboutBoxAndFileExitClosesTheGame()
        Dim form = Open(8, 8, 10)
        Assert.Equal({"Minesweeper"}, Answering(Sub() form.mnuHelpAbout.PerformClick()))
        Assert.Empty(Application.OpenForms.OfType(Of AboutForm)())
        form.mnuFileExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub CheckSuroundingCountsThreeAtCornersAndFiveAtEdges()
        Dim form = Open(8, 8, 10)
        ' Every board cell holds a mine, and the loop below also mines the spare index-8 row and
        ' column that the array's upper bound of 8 creates, so any count reaching past the edge
        ' would show up.
        Mines(form, Function(column, row) True)
        Dim board As String(,) = Field(form, "gameBoard")
        For i = 0 To 8
            board(8, i) = "x"
            board(i, 8) = "x"
        Next
        ' With every neighbour mined, each result is the number of in-board neighbours: 3 at
        ' corners, 5 on edges and 8 inside.
        Assert.Equal({3, 3, 5, 5, 8}, {form.CheckSurounding(0, 0), form.CheckSurounding(7, 7), form.CheckSurounding(0, 3), form.CheckSurounding(3, 7), form.CheckSurounding(3, 3)})
    End Sub

    <Fact>
    Public Sub GenerateBoardPlacesExactlyTheMineCountOnTheBoard()
        ' On this dense board of 60 mines in 64 cells, the count must still come out at exactly
        ' 60, and the index-8 slots must stay empty.
        Dim form = Open(8, 8, 60)
        Dim board = form.GenerateBoard(8, 8)
        Assert.Equal(60, MineCount(board))
        For i = 0 To 8
            Assert.Null(board(8, i))
            Assert.Null(board(i, 8))
        Next
    End Sub

    <Fact>
    Public Sub CompareScoreKeepsOnlyABetterTimeAndLeavesTheOtherLines()
        File.WriteAllLines("minesweeperData.txt", {"5,d,A", "0,00/00/0000,Anonymous", "7,d,C"})
        Dim form = Open(8, 8, 10)
        ' The time compared is 6: not better than Beginner's 5, better than Intermediate's 0
        ' (which counts as no record), and better than Expert's 7.
        form.GetType().GetField("intTotalTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, 6)
        ' An 8 by 8 board with 10 mines is Beginner, where 6 does not beat 5, so no name is asked
        ' for.
        Assert.Empty(Answering(Sub() Invoke(form, "CompareScore")))
        form.intGameSizeX = 16
        form.intGameSizeY = 16
        form.intMineCount = 40
        ' A 16 by 16 board with 40 mines is Intermediate, whose record of 0 counts as none, so one
        ' name is asked for.
        Assert.Single(Answering(Sub() Invoke(form, "CompareScore"), "Dee"))
        form.intGameSizeX = 30
        form.intMineCount = 99
        form.intContinues = -1
        ' On Expert, infinite continues (-1) give no prompt even though 6 beats 7; with 0
        ' continues, a name is asked for.
        Assert.Empty(Answering(Sub() Invoke(form, "CompareScore")))
        form.intContinues = 0
        Assert.Single(Answering(Sub() Invoke(form, "CompareScore"), "Eve"))
        Dim today = Date.Now.ToShortDateString
        ' Each accepted score replaces only its own line and is stamped with today's short date.
        Assert.Equal({"5,d,A", "6," & today & ",Dee", "6," & today & ",Eve"}, File.ReadAllLines("minesweeperData.txt"))
    End Sub
End Class
