/*
 * Tests the resizable Playarea window and its Engine, which keeps the board in a TableLayoutPanel
 * of buttons and in a playarray indexed [column, row]. Mines writes 0 for free cells and 1 for
 * mines, and an opened cell reads 2. Before any left click on an unflagged cell, playarray is
 * null, so Mines can lay a known layout in advance. Each test opens a window as Main would, with a
 * preset level from 1 to 3 or a custom width, height and mine count. It then drives the window
 * through OnMouseDown with the left, right and middle buttons, and through the Restart, New game
 * and Menue items.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace Minesweeper.Tests
{
    public sealed class PlayareaTests : IDisposable
    {
        /// <summary>
        /// Holds the window that is currently open; Open disposes the previous one and Dispose
        /// closes the last.
        /// </summary>
        Playarea form;

        public void Dispose() { form.Dispose(); }

        /// <summary>The window as Main opens it: a level, or with three numbers a custom board.</summary>
        Playarea Open(params int[] args)
        {
            form?.Dispose();
            // Three arguments are width, height and mines, as the theory's 10, 5, 1 case shows; a
            // single argument is the level.
            form = args.Length == 3 ? new Playarea(args[0], args[1], args[2]) : new Playarea(args[0]);
            form.Show();
            Application.DoEvents();
            return form;
        }

        Engine Engine { get { return form.Get<Engine>("engine"); } }

        TableLayoutPanel Table { get { return Engine.Get<TableLayoutPanel>("tableLayoutPanel"); } }

        Button Cell(int column, int row) { return (Button)Table.GetControlFromPosition(column, row); }

        /// <summary>Lays the mines before the first click, in place of the random ones.</summary>
        void Mines(Func<int, int, bool> mine)
        {
            // The array is sized from the table, so it matches whatever board is open, and uses
            // the table's [column, row] order.
            var playarray = new int[Table.ColumnCount, Table.RowCount];
            for (int c = 0; c < Table.ColumnCount; c++)
                for (int r = 0; r < Table.RowCount; r++)
                    playarray[c, r] = mine(c, r) ? 1 : 0;
            Engine.Set("playarray", playarray);
        }

        static bool Wall(int column, int row) { return column == 4; }

        /// <summary>
        /// Counts the cells in one playarray state, for example Count(1) for mines or Count(2) for
        /// opened cells.
        /// </summary>
        int Count(int state) { return Engine.Get<int[,]>("playarray").Cast<int>().Count(s => s == state); }

        /// <summary>Clicks, closes the MessageBox that a win opens and returns its text.</summary>
        static string Click(Button cell, MouseButtons button)
        {
            string text = null;
            // A win opens a modal MessageBox, which blocks OnMouseDown until the box is closed.
            // The WinForms Timer still ticks inside the box's message loop, so every 50 ms it
            // reads the box's text by field name and closes the box. If no box opens, text stays
            // null.
            var closer = new Timer { Interval = 50 };
            closer.Tick += (s, e) =>
            {
                foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToArray())
                {
                    text = box.Get<string>("msgbox_text");
                    box.Close();
                }
            };
            closer.Start();
            // OnMouseDown is protected, so it is called by reflection, and the button in the event
            // arguments decides between left, right and middle.
            cell.Call("OnMouseDown", new MouseEventArgs(button, 1, 0, 0, 0));
            closer.Dispose();
            return text;
        }

        [Theory]
        [InlineData(8, 8, 10, 1)]
        [InlineData(16, 16, 40, 2)]
        [InlineData(30, 16, 99, 3)]
        [InlineData(10, 5, 1, 10, 5, 1)]
        public void EachBoardHasItsSizeAndItsMinesAndTheFirstClickIsSafe(int columns, int rows, int mines, params int[] args)
        {
            // Level 1 is 8 by 8 with 10 mines, level 2 is 16 by 16 with 40, and level 3 is 30 by
            // 16 with 99; the last case is a custom 10 by 5 board with one mine.
            Open(args);
            Assert.Equal(columns, Table.ColumnCount);
            Assert.Equal(rows, Table.RowCount);
            Assert.Equal(columns * rows, Table.Controls.Count);
            // This first click lays the mines; the clicked cell must end opened (state 2), not as
            // a mine, and the mine count must be exact.
            Click(Cell(3, 2), MouseButtons.Left);
            Assert.Equal(mines, Count(1));
            Assert.Equal(2, Engine.Get<int[,]>("playarray")[3, 2]);
        }

        [Fact]
        public void ALeftClickOpensAZeroRegionWithColouredCountsAndPassesFlags()
        {
            Open(1);
            Mines(Wall);
            // The flag at (1,1) is set before the opening click from (0,0), which spreads through
            // columns 0 to 3.
            Click(Cell(1, 1), MouseButtons.Right);
            Click(Cell(0, 0), MouseButtons.Left);
            Assert.Equal(Color.LightGray, Cell(1, 1).BackColor);
            Assert.Equal(Color.White, Cell(2, 1).BackColor);
            Assert.Equal("", Cell(2, 1).Text);
            // Column 3 borders the wall, so it shows 2 on the top row in green and 3 inside in
            // red, while (5,4) beyond the wall stays closed.
            Assert.Equal("2", Cell(3, 0).Text);
            Assert.Equal(Color.Green, Cell(3, 0).ForeColor);
            Assert.Equal("3", Cell(3, 4).Text);
            Assert.Equal(Color.Red, Cell(3, 4).ForeColor);
            Assert.Equal(Color.LightGray, Cell(5, 4).BackColor);
            // Columns 0 to 3 hold 32 cells; leaving out the flagged one gives 31 opened.
            Assert.Equal(31, Count(2));
        }

        [Fact]
        public void ARightClickCyclesFlagQuestionMarkAndNothing()
        {
            Open(1);
            Button cell = Cell(2, 2);
            Click(cell, MouseButtons.Right);
            Assert.Equal("flag", cell.Tag);
            Assert.NotNull(cell.BackgroundImage);
            // A left click on a flagged cell does nothing, and not even the mines are laid, so
            // playarray stays null.
            Click(cell, MouseButtons.Left);
            Assert.Null(Engine.Get<int[,]>("playarray"));
            // The right button cycles from flag to question mark and then back to a plain cell
            // with no tag or image.
            Click(cell, MouseButtons.Right);
            Assert.Equal("question_mark", cell.Tag);
            Click(cell, MouseButtons.Right);
            Assert.Null(cell.Tag);
            Assert.Null(cell.BackgroundImage);
        }

        [Fact]
        public void AMiddleClickOpensTheNeighboursAndAMineAmongThemEndsTheGame()
        {
            Open(1);
            Mines(Wall);
            // (3,3) touches column 4, so its middle click opens a mine. Its zero neighbours in
            // column 2 also spread, which is why (0,7) opens. On the loss every mine in column 4
            // shows its image, a free cell such as (5,0) shows none, and both the table and the
            // clock stop.
            Click(Cell(3, 3), MouseButtons.Middle);
            Assert.Equal(Color.White, Cell(2, 2).BackColor);
            Assert.Equal(Color.White, Cell(0, 7).BackColor);
            for (int row = 0; row < 8; row++)
            {
                Assert.NotNull(Cell(4, row).BackgroundImage);
                Assert.Equal(Color.White, Cell(4, row).BackColor);
            }
            Assert.Null(Cell(5, 0).BackgroundImage);
            Assert.False(Table.Enabled);
            Assert.False(Engine.Get<Timer>("timer").Enabled);
        }

        [Fact]
        public void AMiddleClickThatOpensTheLastFreeCellsWins()
        {
            Open(8, 8, 1);
            // With one mine in a corner, every free cell is either a zero or borders that mine, so
            // the middle click at (7,7) spreads to all 63 free cells and the win box appears, with
            // text starting with the time.
            Mines((c, r) => c == 0 && r == 0);
            Assert.StartsWith("time: ", Click(Cell(7, 7), MouseButtons.Middle));
            Assert.False(Table.Enabled);
        }

        [Fact]
        public void AWinShowsTheTimeAndKeepsTheBestTimeOfEachPresetLevel()
        {
            // The working directory is moved to a new empty temporary folder and restored in the
            // finally block.
            string before = Directory.GetCurrentDirectory();
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
            Directory.CreateDirectory(folder);
            Directory.SetCurrentDirectory(folder);
            try
            {
                // Best times are read from this fixed path, one line per preset level in level
                // order, with 10000 in the lines of levels not yet won.
                string data = "C:\\temp\\minesweeper\\data.txt";
                Open(10, 10, 1);
                Mines((c, r) => c == 9 && r == 9);
                Assert.StartsWith("time: ", Click(Cell(0, 0), MouseButtons.Left));
                // A win on a custom board shows the time but writes no best time.
                Assert.False(File.Exists(data));
                Assert.False(Table.Enabled);

                Open(2);
                Mines((c, r) => c == 15 && r == 15);
                // A level 2 win with no earlier record reports a new high score and writes its
                // seconds into the second line; the run must take under a minute.
                Assert.Contains("new highscoore", Click(Cell(0, 0), MouseButtons.Left));
                string[] best = File.ReadAllLines(data);
                Assert.Equal("10000", best[0]);
                Assert.InRange(Convert.ToDouble(best[1]), 0, 60);
                Assert.Equal("10000", best[2]);

                // With a stored best of 0.001 s, the next win is slower, so the file keeps 0.001
                // and the message holds only the time.
                File.WriteAllLines(data, new[] { "10000", "0.001", "10000" });
                Open(2);
                Mines((c, r) => c == 15 && r == 15);
                Assert.StartsWith("time: ", Click(Cell(0, 0), MouseButtons.Left));
                Assert.Equal("0.001", File.ReadAllLines(data)[1]);
            }
            finally
            {
                Directory.SetCurrentDirectory(before);
            }
        }

        [Fact]
        public void RestartKeepsTheMinesAndLeavesEveryCellAsNew()
        {
            Open(1);
            Mines(Wall);
            // After columns 0 to 3 are opened and (6,6) is flagged, restart closes every cell but
            // keeps the same eight mines in column 4.
            Click(Cell(0, 0), MouseButtons.Left);
            Click(Cell(6, 6), MouseButtons.Right);
            form.Get<ToolStripMenuItem>("restartToolStripMenuItem").PerformClick();
            Assert.Equal(0, Count(2));
            Assert.Equal(8, Count(1));
            Assert.All(Table.Controls.Cast<Button>(), b => Assert.True(b.Text == "" && b.Tag == null && b.BackgroundImage == null && b.BackColor == Color.LightGray));
            Click(Cell(6, 6), MouseButtons.Right);
            Assert.Equal("flag", Cell(6, 6).Tag);

            // Losing disables the table; restart enables it again, and since the mines stay in
            // place, (4,4) loses a second time.
            Click(Cell(4, 4), MouseButtons.Left);
            form.Get<ToolStripMenuItem>("restartToolStripMenuItem").PerformClick();
            Assert.True(Table.Enabled);
            Assert.All(Table.Controls.Cast<Button>(), b => Assert.True(b.BackgroundImage == null && b.BackColor == Color.LightGray));
            Click(Cell(4, 4), MouseButtons.Left);
            Assert.False(Table.Enabled);
        }

        [Fact]
        public void RestartAndAMiddleClickBeforeTheFirstLeftClickDoNothing()
        {
            Open(1);
            // Before any left click there is no playarray, so neither a restart nor a middle click
            // lays mines or ends the game.
            form.Get<ToolStripMenuItem>("restartToolStripMenuItem").PerformClick();
            Click(Cell(3, 3), MouseButtons.Middle);
            Assert.Null(Engine.Get<int[,]>("playarray"));
            Assert.True(Table.Enabled);
        }

        [Fact]
        public void RestartAfterALossStartsTheClockAgain()
        {
            Open(1);
            Mines(Wall);
            // The label and the start time are set a minute ahead so that the reset on restart
            // shows: the label returns to 0 and start lands within seconds of now.
            Label time = form.Get<Label>("label1");
            time.Text = "60";
            Engine.Set("start", DateTime.Now.AddMinutes(-1));
            Click(Cell(4, 4), MouseButtons.Left);
            form.Get<ToolStripMenuItem>("restartToolStripMenuItem").PerformClick();
            Assert.Equal("0", time.Text);
            Assert.True(Engine.Get<Timer>("timer").Enabled);
            Assert.InRange((DateTime.Now - Engine.Get<DateTime>("start")).TotalSeconds, 0, 5);
        }

        [Fact]
        public void NewGameBuildsANewEngineOfTheSameBoardAndMenueCloses()
        {
            Open(12, 9, 20);
            // New game builds a fresh Engine with the same 12 by 9 board and no mines yet, and the
            // playarea panel is left with a single control. Menue then disposes the window.
            Engine first = Engine;
            Click(Cell(0, 0), MouseButtons.Left);
            form.Get<ToolStripMenuItem>("newGameToolStripMenuItem").PerformClick();
            Assert.NotSame(first, Engine);
            Assert.Null(Engine.Get<int[,]>("playarray"));
            Assert.Equal(12, Table.ColumnCount);
            Assert.Equal(9, Table.RowCount);
            Assert.Single(form.Get<Panel>("playarea").Controls.Cast<Control>());
            form.Get<ToolStripMenuItem>("menueToolStripMenuItem").PerformClick();
            Assert.True(form.IsDisposed);
        }

        [Fact]
        public void NewGameStopsTheOldGamesClock()
        {
            Open(1);
            // The old engine's timer is taken before New game so that it can still be checked
            // after the engine is replaced.
            Timer old = Engine.Get<Timer>("timer");
            form.Get<ToolStripMenuItem>("newGameToolStripMenuItem").PerformClick();
            Assert.False(old.Enabled);
            Assert.True(Engine.Get<Timer>("timer").Enabled);
        }

        [Fact]
        public void ResizingTheWindowResizesTheBoardAndTheTimerLabelCounts()
        {
            Open(1);
            // At a window size of 1000 by 600, the table must come to 500 by 480.
            form.Size = new Size(1000, 600);
            Assert.Equal(new Size(500, 480), Table.Size);
            Label time = form.Get<Label>("label1");
            Assert.Equal("0", time.Text);
            // Events are pumped for up to three seconds so the timer can tick, and the label must
            // move from 0 to 1.
            DateTime until = DateTime.Now.AddSeconds(3);
            while (time.Text == "0" && DateTime.Now < until)
                Application.DoEvents();
            Assert.Equal("1", time.Text);
        }

        [Fact]
        public void ACustomBoardIsCappedAt30By24AndAt93PercentMines()
        {
            Open(1);
            // Sizes are capped at 30 by 24 = 720 cells, and mines at 93 percent of the cells. 720
            // × 0.93 = 669.6 gives 670 and 81 × 0.93 = 75.33 gives 75, so the cap is rounded to
            // the nearest whole number.
            var engine = new Engine(50, 40, 5000);
            Assert.Equal(30, engine.Get<int>("width_blocks"));
            Assert.Equal(24, engine.Get<int>("height_blocks"));
            Assert.Equal(670, engine.Get<int>("mine"));
            Assert.Equal(75, new Engine(9, 9, 76).Get<int>("mine"));
        }

        [Fact]
        public void SearchMineCountsThreeAtCornersAndFiveAtEdges()
        {
            Open(1);
            // With every cell a mine, SearchMine gives 3 at corners, 5 at edges and 8 inside, so
            // it does not count the cell itself.
            Mines((c, r) => true);
            Assert.Equal(3, Engine.Call("SearchMine", 0, 0));
            Assert.Equal(3, Engine.Call("SearchMine", 7, 7));
            Assert.Equal(5, Engine.Call("SearchMine", 0, 4));
            Assert.Equal(5, Engine.Call("SearchMine", 4, 7));
            Assert.Equal(8, Engine.Call("SearchMine", 4, 4));
        }
    }
}
