/*
 * Drives the game in-process by calling the static members of Minesweeper directly, and drives the
 * menu and the started window through a terminal and xdotool. Each test gets a fresh instance: the
 * constructor copies custom.ini and both skin folders into a new temporary folder, makes it the
 * current directory and starts the game; Dispose stops the timer, closes the window and restores
 * the directory. The current directory, the game's statics and the window belong to the whole
 * process, so the tests depend on running one at a time. Lay, Click and Press let a test fix the
 * mines and act as the mouse does.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;
using Game = global::Minesweeper.Minesweeper;

namespace Minesweeper.Tests
{
    /// <summary>
    /// Unsafe because the stack test works with Stack.node pointers.
    /// </summary>
    public sealed unsafe class AbcTests : IDisposable
    {
        /// <summary>
        /// Kept so that Dispose can restore the process-wide current directory that the constructor
        /// changes.
        /// </summary>
        readonly string before = Directory.GetCurrentDirectory();

        /// <summary>The game as Main starts it after the menu, in a folder of its own with the game's data.</summary>
        public AbcTests()
        {
            // A new GUID-named folder for each test, so a custom.ini rewritten by one test stays
            // in that test's folder.
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
            string data = AppDomain.CurrentDomain.BaseDirectory;
            Directory.CreateDirectory(folder);
            File.Copy(Path.Combine(data, "custom.ini"), Path.Combine(folder, "custom.ini"));
            foreach (string skin in new[] { "deep_green", "royal_blue" })
            {
                Directory.CreateDirectory(Path.Combine(folder, skin));
                foreach (string png in Directory.GetFiles(Path.Combine(data, skin)))
                    File.Copy(png, Path.Combine(folder, skin, Path.GetFileName(png)));
            }
            // The clamp test writes "custom.ini" by relative path and then Start reads it back, so
            // the copies must be found from this directory.
            Directory.SetCurrentDirectory(folder);
            Start();
        }

        static void Start()
        {
            Game.InitFile();
            Game.InitModule();
            // Window() makes a new form when the last one was closed, so a Start after Stop shows
            // a fresh window.
            GraphABC.GraphABC.Window().Show();
        }

        /// <summary>Closes the window, as a user does, which runs the game's OnClose.</summary>
        static void Stop()
        {
            Game.objTimer.Stop();
            GraphABC.GraphABC.Window().Close();
        }

        public void Dispose()
        {
            Stop();
            Directory.SetCurrentDirectory(before);
        }

        static void Click(int x, int y, int button)
        {
            // Turns cell coordinates into a pixel 5 inside the cell, below the 40-pixel strip
            // above the board; with cells of 35 pixels, as the level test expects, cell (2, 3)
            // becomes (75, 150).
            Game.MouseClick(x * Game.size_of_cell + 5, 40 + y * Game.size_of_cell + 5, button);
        }

        static void Press(ABCObjects.RectangleABC button)
        {
            // One pixel inside the button's top-left corner, with the left button.
            Game.MouseClick(button.Left + 1, button.Top + 1, 1);
        }

        /// <summary>Lays the mines as the first left click does, but where mine(x, y) says.</summary>
        static void Lay(Func<int, int, bool> mine)
        {
            // Clearing the board first leaves only the mines that mine(x, y) chooses.
            Game.ResetField(false, true);
            for (int x = 0; x < Game.sizeX; x++)
                for (int y = 0; y < Game.sizeY; y++)
                    Game.field[x, y].mine = mine(x, y);
            // Needed because the mines were set by hand; then first_step is cleared so that the
            // next left click opens a cell instead of laying mines again.
            Game.CalculateNeighborMines();
            Game.first_step = false;
        }

        static int Count(Func<cell, bool> which)
        {
            // Cast flattens the two-dimensional field so that every cell is counted once.
            return Game.field.Cast<cell>().Count(which);
        }

        /// <summary>MinesweeperABC.exe in a terminal of 80 by 30, in the folder of its data.</summary>
        static ConsoleGame Terminal()
        {
            // script runs the program on a pseudo-terminal (-q quiet, -f flush, -e keep the exit
            // code, -c the command), throws the typescript away into /dev/null, and stty first
            // sets the size to 80 by 30.
            return new ConsoleGame("script", "-qfec \"stty cols 80 rows 30; mono MinesweeperABC.exe\" /dev/null", AppDomain.CurrentDomain.BaseDirectory);
        }

        static string Xdotool(string arguments)
        {
            var xdotool = Process.Start(new ProcessStartInfo("xdotool", arguments) { UseShellExecute = false, RedirectStandardOutput = true });
            // The output is read to the end before WaitForExit, so a full pipe cannot hold xdotool
            // back.
            string output = xdotool.StandardOutput.ReadToEnd();
            xdotool.WaitForExit();
            return output;
        }

        [Fact]
        public void TheMenuMovesWithWAndSOpensItsPagesThatReturnOnEnterAndExitEnds()
        {
            using (var menu = Terminal())
            {
                menu.WaitFor("Выход");
                // "s" moves down the menu and Enter opens the item; after each page, Enter
                // returns, and the menu's text then appears one more time, hence the counts 2 and
                // 3.
                menu.Type("s\r");
                menu.WaitFor("Число в ячейке показывает");
                menu.Type("\r");
                menu.WaitFor("Выход", 2);
                menu.Type("sssw\r");
                menu.WaitFor("author01");
                menu.Type("\r");
                menu.WaitFor("Выход", 3);
                // Five moves down reach the last item, and the program must end within 5 seconds.
                menu.Type("sssss\r");
                Assert.True(menu.HasExited(5000));
            }
        }

        [Fact]
        public void StartOpensTheWindowAndEscEndsTheProgram()
        {
            using (var game = Terminal())
            {
                game.WaitFor("Выход");
                // Windows already open under the exact title are recorded, so only the window that
                // Enter opens is taken.
                string[] before = Xdotool("search --onlyvisible --name ^Minesweeper$").Split('\n');
                game.Type("\r");
                string window = null;
                // Polls for up to 100 times 100 ms for a new window of 560 by 620, which is the 16
                // by 16 board at 35 pixels per cell plus 60 pixels.
                for (int i = 0; i < 100 && window == null; i++)
                {
                    System.Threading.Thread.Sleep(100);
                    window = Xdotool("search --onlyvisible --name ^Minesweeper$").Split('\n')
                        .FirstOrDefault(id => id != "" && !before.Contains(id) && Xdotool("getwindowgeometry " + id).Contains("Geometry: 560x620"));
                }
                Assert.NotNull(window);
                // --sync waits for the focus before Escape is sent, so the key goes to the game.
                Xdotool("windowfocus --sync " + window + " key Escape");
                Assert.True(game.HasExited(5000));
            }
        }

        [Fact]
        public void TheFirstLeftClickLaysTheMinesOutsideIts3x3BlockAndOpens()
        {
            Click(5, 6, 1);
            Assert.False(Game.first_step);
            Assert.True(Game.field[5, 6].opened);
            // 40 is the mine count of the 16 by 16 level the game starts on; the 3 by 3 block
            // around (5, 6) is x 4 to 6 and y 5 to 7.
            Assert.Equal(40, Count(c => c.mine));
            for (int x = 4; x <= 6; x++)
                for (int y = 5; y <= 7; y++)
                    Assert.False(Game.field[x, y].mine);
        }

        [Fact]
        public void AZeroOpensItsRegionThroughTheStack()
        {
            // A wall of mines in column 8: (2, 3) has no mine near it, so its region spreads over
            // columns 0 to 7, whose column 7 borders the mines, and columns 9 to 15 stay closed.
            Lay((x, y) => x == 8);
            Click(2, 3, 1);
            for (int x = 0; x < 16; x++)
                for (int y = 0; y < 16; y++)
                    Assert.Equal(x < 8, Game.field[x, y].opened);
            Assert.True(Stack.Stack.Empty(Game.stack));
            Assert.False(Game.gameover);
        }

        [Fact]
        public void ChordingOpensTheNeighboursWhenTheFlagsMatchAndTheMinesWhenTheyDoNot()
        {
            // Mines at (4, 4) and (6, 6) give (5, 5) the number 2. With both flagged, the second
            // click on (5, 5) opens its other neighbours, and (6, 4), which has no mine near it,
            // spreads until every safe cell is open.
            Lay((x, y) => x == y && (x == 4 || x == 6));
            Click(5, 5, 1);
            Click(4, 4, 2);
            Click(6, 6, 2);
            Click(5, 5, 1);
            Assert.True(Game.field[4, 5].opened && Game.field[6, 4].opened && Game.field[5, 6].opened);
            Assert.False(Game.field[4, 4].opened || Game.field[6, 6].opened);
            Assert.Equal("You Win!", Game.InfoBox.Text);

            // Restart keeps the mines; flags on (4, 4) and (4, 5) still add up to 2, so the click
            // opens the unflagged mine at (6, 6) and the game is lost with (5, 4) left closed.
            Press(Game.RestartG);
            Click(5, 5, 1);
            Click(4, 4, 2);
            Click(4, 5, 2);
            Click(5, 5, 1);
            Assert.True(Game.field[6, 6].opened);
            Assert.False(Game.field[5, 4].opened);
            Assert.Equal("You Lose!", Game.InfoBox.Text);
        }

        [Fact]
        public void ARightClickCyclesFlagQueryAndClosedAndCountsTheFlags()
        {
            Click(3, 3, 2);
            Assert.True(Game.field[3, 3].flag);
            Assert.Equal("Flags 1/40", Game.FlagBox.Text);
            // A left click on a flagged cell leaves it closed.
            Click(3, 3, 1);
            Assert.False(Game.field[3, 3].opened);
            Click(3, 3, 2);
            // The question mark no longer counts as a flag.
            Assert.True(Game.field[3, 3].query && !Game.field[3, 3].flag);
            Assert.Equal("Flags 0/40", Game.FlagBox.Text);
            Click(3, 3, 2);
            Assert.False(Game.field[3, 3].query || Game.field[3, 3].flag);
        }

        [Fact]
        public void TheButtonsStartNewAndRestartedGamesSwapTheSkinAndSetTheLevels()
        {
            // 16 mines in column 8; a cell is opened and one is flagged, so that Restart has
            // something to clear.
            Lay((x, y) => x == 8);
            Click(2, 3, 1);
            Click(9, 9, 2);
            Press(Game.RestartG);
            // Restart keeps the 16 mines and leaves first_step false, while NewG removes the mines
            // and waits for a new first click.
            Assert.Equal(16, Count(c => c.mine));
            Assert.Equal(0, Count(c => c.opened || c.flag));
            Assert.False(Game.first_step);
            Press(Game.NewG);
            Assert.Equal(0, Count(c => c.mine || c.opened));
            Assert.True(Game.first_step);

            string folder = Game.folder;
            Press(Game.Skin);
            Assert.Equal(folder == "deep_green/" ? "royal_blue/" : "deep_green/", Game.folder);

            // Custom takes 20 by 12 with 40 mines from the copied custom.ini; each level sets the
            // drawing area to 35 pixels per cell, plus 60 in height.
            foreach (var level in new[] { Tuple.Create(Game.Beginner, 9, 9, 10), Tuple.Create(Game.Intermediate, 16, 16, 40), Tuple.Create(Game.Expert, 30, 16, 99), Tuple.Create(Game.Custom, 20, 12, 40) })
            {
                Press(level.Item1);
                Assert.Equal(level.Item2, Game.sizeX);
                Assert.Equal(level.Item3, Game.sizeY);
                Assert.Equal(level.Item4, Game.mines);
                Assert.Equal(level.Item2 * 35, GraphABC.GraphABC.Window().Width);
                Assert.Equal(level.Item3 * 35 + 60, GraphABC.GraphABC.Window().Height);
                Assert.Equal("Flags 0/" + level.Item4, Game.FlagBox.Text);
            }
        }

        [Fact]
        public void AWinAndALossShowTheirScreens()
        {
            // With one mine at (0, 0), the click at (15, 15) spreads over every other cell and
            // wins; after Restart, (1, 1) shows a number and opens alone, and (0, 0) loses.
            Lay((x, y) => x == 0 && y == 0);
            Click(15, 15, 1);
            Assert.Equal("You Win!", Game.InfoBox.Text);
            Assert.True(Game.gameover);

            Press(Game.RestartG);
            Click(1, 1, 1);
            Click(0, 0, 1);
            Assert.Equal("You Lose!", Game.InfoBox.Text);
            Assert.True(Game.field[0, 0].opened);
        }

        [Fact]
        public void TheTimerCountsTheSeconds()
        {
            Assert.Equal("Time 0", Game.TimerBox.Text);
            DateTime until = DateTime.Now.AddSeconds(3);
            // Application.DoEvents pumps this thread's messages, which is where the Windows Forms
            // timer ticks; the loop stops after 3 seconds.
            while (Game.TimerBox.Text == "Time 0" && DateTime.Now < until)
                Application.DoEvents();
            Assert.Equal("Time 1", Game.TimerBox.Text);
        }

        [Fact]
        public void NeighbourCountsAreThreeAtCornersAndFiveAtEdges()
        {
            // Mines everywhere except the four corners and (0, 7), so each count is the number of
            // neighbours: 3 at a corner, 5 on an edge.
            Lay((x, y) => !(x % 15 == 0 && y % 15 == 0 || x == 0 && y == 7));
            Assert.Equal(3, Game.field[0, 0].neig);
            Assert.Equal(3, Game.field[15, 15].neig);
            Assert.Equal(5, Game.field[0, 7].neig);
            for (int x = 0; x < 16; x++)
                for (int y = 0; y < 16; y++)
                    Game.field[x, y].flag = true;
            // With every cell flagged, the counts are 4, 6 and 9, one more than the neighbours, so
            // CalculateNeibFlags includes the cell itself in its 3 by 3 block.
            Assert.Equal(4, Game.CalculateNeibFlags(0, 0));
            Assert.Equal(6, Game.CalculateNeibFlags(15, 7));
            Assert.Equal(9, Game.CalculateNeibFlags(7, 7));
        }

        [Fact]
        public void WinIgnoresFlags()
        {
            Lay((x, y) => x == 0 && y == 0);
            // Opens every cell with x + y > 1, which leaves (0, 0), (1, 0) and (0, 1) closed.
            for (int x = 0; x < 16; x++)
                for (int y = 0; y < 16; y++)
                    Game.field[x, y].opened = x + y > 1;
            Game.field[1, 0].flag = true;
            // A flag on the safe cell (1, 0) does not stand for opening it.
            Assert.False(Game.Win());
            Game.field[1, 0].opened = true;
            Game.field[0, 1].opened = true;
            Assert.True(Game.Win());
        }

        [Fact]
        public void TheCustomBoardFromCustomIniIsClamped()
        {
            // Width 5, height 40 and 3 mines come out as 9, 24 and 10; width 31, height 9 and 1000
            // mines come out as 30, 9 and 232, so CRLF line ends are read too.
            foreach (var ini in new[] { Tuple.Create("5 40\n3\n", 9, 24, 10), Tuple.Create("31 9\r\n1000\r\n", 30, 9, 232) })
            {
                // Stop and Start again, so that InitFile reads the file just written.
                Stop();
                File.WriteAllText("custom.ini", ini.Item1);
                Start();
                Assert.Equal(ini.Item2, Game.sizeXc);
                Assert.Equal(ini.Item3, Game.sizeYc);
                Assert.Equal(ini.Item4, Game.minesc);
            }
        }

        [Fact]
        public void TheStackGivesEachPairBackXFirstNewestPairFirst()
        {
            Stack.node* stack = null;
            Stack.Stack.PushTwo(1, 2, ref stack);
            Stack.Stack.PushTwo(3, 4, ref stack);
            // Each pair comes back x first and the newest pair first, so 3, 4 and then 1; the 2 is
            // still on the stack.
            Assert.Equal(new[] { 3, 4, 1 }, new[] { Stack.Stack.Pop(ref stack), Stack.Stack.Pop(ref stack), Stack.Stack.Pop(ref stack) });
            Assert.False(Stack.Stack.Empty(stack));
            Stack.Stack.Delete(ref stack);
            Assert.True(Stack.Stack.Empty(stack));
        }
    }
}
