/*
 * Runs the console game as a separate mono process whose standard input and output are piped, and
 * checks its rules directly through reflection and Console.In. ConsoleGame copies the program into
 * a temporary folder, starts it, and collects its output on a background thread; tests send lines,
 * wait for text to appear a given number of times, and read cells back from the last board
 * printed. AdminMines finds the mines by asking for the full board with "agdadmin", so the tests
 * can open or mark known cells. MineRulesTests set Mine's private Feild to a hand-made array and
 * read the changes in place.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using Xunit;

// The console and Windows Forms tests share Console and the display, so they run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Minesweeper.Tests
{
    /// <summary>A console program as a user runs it, its standard input and output piped.</summary>
    sealed class ConsoleGame : IDisposable
    {
        /// <summary>
        /// The output is appended by the reader thread and read by the test thread, both under a
        /// lock on output.
        /// </summary>
        readonly Process process;
        readonly StringBuilder output = new StringBuilder();

        /// <summary>Minesweeper.exe under mono, in a folder of its own.</summary>
        public ConsoleGame() : this("mono", "Minesweeper.exe", CopyOf("Minesweeper.exe")) { }

        /// <summary>A program started in the folder, with a terminal's settings.</summary>
        public ConsoleGame(string fileName, string arguments, string folder)
        {
            process = new Process();
            process.StartInfo = new ProcessStartInfo(fileName, arguments)
            {
                WorkingDirectory = folder,
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true,
                StandardOutputEncoding = Encoding.UTF8
            };
            // TERM and LANG set as a terminal would, with UTF-8 matching the encoding the output
            // is read in.
            process.StartInfo.EnvironmentVariables["TERM"] = "xterm";
            process.StartInfo.EnvironmentVariables["LANG"] = "C.UTF-8";
            process.Start();
            // Read by character: the prompts end without a line break.
            new Thread(() =>
            {
                int c;
                while ((c = process.StandardOutput.Read()) >= 0)
                    lock (output) output.Append((char)c);
            }) { IsBackground = true }.Start();
        }

        static string CopyOf(string program)
        {
            // A new GUID-named folder for each game, so runs do not share the program's files.
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
            Directory.CreateDirectory(folder);
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, program), Path.Combine(folder, program));
            return folder;
        }

        public string Output { get { lock (output) return output.ToString(); } }

        /// <summary>Types keys without a line end.</summary>
        public void Type(string keys)
        {
            process.StandardInput.Write(keys);
            process.StandardInput.Flush();
        }

        public void Send(params string[] lines)
        {
            foreach (string line in lines)
                process.StandardInput.WriteLine(line);
            process.StandardInput.Flush();
        }

        /// <summary>Waits until the output holds text count times, and returns the output.</summary>
        public string WaitFor(string text, int count = 1)
        {
            // Gives up after 300 tries of 50 ms, about 15 seconds, and puts the whole output in
            // the exception.
            for (int i = 0; i < 300; i++)
            {
                string now = Output;
                if (Occurrences(now, text) >= count)
                    return now;
                Thread.Sleep(50);
            }
            throw new TimeoutException("No \"" + text + "\" in:\n" + Output);
        }

        public static int Occurrences(string text, string part)
        {
            int n = 0;
            // The search restarts one character after each hit, so overlapping hits count: "aa"
            // occurs twice in "aaa".
            for (int i = text.IndexOf(part); i >= 0; i = text.IndexOf(part, i + 1))
                n++;
            return n;
        }

        /// <summary>The cells of a row of the last board drawn below the header marker, as shown.</summary>
        public string[] Row(string marker, int row)
        {
            string shown = Output;
            string line = shown.Substring(shown.LastIndexOf(marker)).Split('\n')[1 + row];
            // Strips the leading row number by its digit count, 2 for row 10, then splits the
            // cells on "|" and trims them.
            return line.Substring(row.ToString().Length).Split('|').Select(c => c.Trim()).ToArray();
        }

        /// <summary>Asks agdadmin for the whole board at the prompt and lists its mines.</summary>
        public List<int[]> AdminMines(int size)
        {
            // The prompts are counted before sending, so the wait below is for the one that
            // follows the full board.
            int prompts = Occurrences(WaitFor("Comand:"), "Comand:");
            Send("agdadmin", "");
            WaitFor("Comand:", prompts + 1);
            var mines = new List<int[]>();
            for (int row = 0; row < size; row++)
                for (int col = 0; col < size; col++)
                    if (Row("Comand:  0", row)[col] == "9")
                        mines.Add(new[] { row, col });
            return mines;
        }

        public bool HasExited(int milliseconds) { return process.WaitForExit(milliseconds); }

        public void Dispose()
        {
            // Closing input can throw if the process has already ended; the process is killed if
            // it has not ended within 5 seconds.
            try { process.StandardInput.Close(); } catch (Exception) { }
            if (!process.WaitForExit(5000))
                process.Kill();
        }
    }

    public class ConsoleTests
    {
        [Fact]
        public void LevelIsAskedAgainUntilOneToFour()
        {
            using (var game = new ConsoleGame())
            {
                // "5" is out of range and " 2" is refused for its leading space, giving two
                // messages; "2" is then a 10 by 10 board with 14 mines.
                game.Send("5", " 2", "2");
                Assert.Equal(14, game.AdminMines(10).Count);
                Assert.Equal(2, ConsoleGame.Occurrences(game.Output, "Invalid Input!"));
            }
        }

        [Fact]
        public void CustomLevelRefusesASizeBelowOneAndMoreMinesThanCells()
        {
            using (var game = new ConsoleGame())
            {
                // "4" asks for a custom board; after the refused "x" and "0" and the refused 5
                // mines, the board is 2 by 2 with 4 mines.
                game.Send("4", "x", "0", "2", "0", "5", "4");
                Assert.Equal(4, game.AdminMines(2).Count);
                Assert.Contains("Please enter valid demensions!", game.Output);
                Assert.Contains("Warning! The Mines cannot be more that the fields!", game.Output);
            }
        }

        [Fact]
        public void OpenAndMarkChangeTheBoardAndAWrongCommandIsAskedAgain()
        {
            using (var game = new ConsoleGame())
            {
                game.Send("4", "3", "2");
                var mines = game.AdminMines(3);
                string[] near = game.Row("Comand:  0", mines[0][0]);
                // A cell in the first mine's row that is neither a mine nor 0, so opening it shows
                // its number.
                int col = Enumerable.Range(0, 3).First(c => near[c] != "9" && near[c] != "0");
                // "close" is not a command and 9 is off a 3 by 3 board, so each is answered with
                // "Invalid Input" before the third command opens the cell.
                game.Send("close 0 0", "open 0 9", "open " + mines[0][0] + " " + col);
                string output = game.WaitFor("Comand:", 3);
                Assert.Equal(2, ConsoleGame.Occurrences(output, "Invalid Input\n"));
                Assert.Equal(near[col], game.Row("   0   1", mines[0][0])[col]);
                game.Send("mark " + mines[0][0] + " " + mines[0][1]);
                game.WaitFor("Comand:", 4);
                Assert.Equal("X", game.Row("   0   1", mines[0][0])[mines[0][1]]);
            }
        }

        [Fact]
        public void OpeningAMineLosesAndOneExits()
        {
            using (var game = new ConsoleGame())
            {
                game.Send("1");
                int[] mine = game.AdminMines(7)[0];
                game.Send("open " + mine[0] + " " + mine[1]);
                // A lost game shows the mine as "@" and then asks whether to play again; "2" is
                // refused, and "1" ends the process.
                string output = game.WaitFor("1 - exit");
                Assert.Contains("Sorry, you lose", output);
                Assert.Contains("@ | ", output);
                game.Send("2", "1");
                game.WaitFor("Invalid input!");
                Assert.True(game.HasExited(5000));
            }
        }

        [Fact]
        public void MarkingEveryMineWinsAndZeroRestartsInANewProcess()
        {
            using (var game = new ConsoleGame())
            {
                game.Send("4", "3", "2");
                foreach (int[] mine in game.AdminMines(3))
                    game.Send("mark " + mine[0] + " " + mine[1]);
                string output = game.WaitFor("1 - exit");
                Assert.Contains("Congratulations!You have won the game!", output);
                // "0" brings the level question up a second time while this process ends.
                game.Send("0");
                game.WaitFor("Choose a level:", 2);
                Assert.True(game.HasExited(5000));
            }
        }
    }

    public class MineRulesTests
    {
        static readonly FieldInfo Feild = typeof(Mine).GetField("Feild", BindingFlags.NonPublic | BindingFlags.Instance);

        static Mine Board(int[,] cells)
        {
            // A board of the same number of rows with one mine, whose field is then replaced by
            // the given array.
            var mine = new Mine(cells.GetLength(0), 1);
            Feild.SetValue(mine, cells);
            return mine;
        }

        [Fact]
        public void OpenOnAZeroOpensItsRegionUpToTheNumbersAndLeavesFlags()
        {
            var cells = new[,] { { 0, 0, -10 }, { 0, 1, 1 }, { 0, 1, 9 } };
            Board(cells).Open(0, 0);
            // As the expected array shows, the region of (0, 0) turns 0 into 10 and 1 into 11,
            // leaves -10 as it is, and leaves 9 untouched.
            Assert.Equal(new[,] { { 10, 10, -10 }, { 10, 11, 11 }, { 10, 11, 9 } }, cells);
        }

        [Fact]
        public void OpenOnAFlagOnlyTakesTheFlagOffAndMarkLeavesAnOpenCell()
        {
            var cells = new[,] { { -9, 11 }, { 1, 1 } };
            var board = Board(cells);
            board.Open(0, 0);
            board.Mark(0, 1);
            // Opening the -9 at (0, 0) gives 1, and marking the opened 11 leaves it as it is.
            Assert.Equal(new[,] { { 1, 11 }, { 1, 1 } }, cells);
        }

        [Fact]
        public void AWinNeedsAFlagOnEveryMineAndOnNothingElse()
        {
            var board = Board(new[,] { { -1, -9 }, { 1, 11 } });
            // GameOver is static, so it is reset before and after, and printMatrix is what sets
            // it.
            Mine.GameOver = false;
            board.printMatrix();
            Assert.False(Mine.GameOver);
            // Opening the -9 at (0, 1) is what lets printMatrix end the game.
            board.Open(0, 1);
            board.printMatrix();
            Assert.True(Mine.GameOver);
            Mine.GameOver = false;
        }

        [Fact]
        public void ReciveComandChecksTheRangeOfBothNumbers()
        {
            // demensions is static; with 5, each coordinate must be from 0 to 4.
            Mine.demensions = 5;
            var console = Console.In;
            // "open 5 0" and the first two lines read from input are out of range, so ReciveComand
            // keeps reading until "mark 4 0"; Peek returning -1 shows that all three lines were
            // consumed.
            Console.SetIn(new StringReader("open 0 5\nopen 0 -1\nmark 4 0\n"));
            try
            {
                Assert.Equal(0, UserInterface.ReciveComand("open 5 0"));
                Assert.Equal(4, UserInterface.ActionXcordinates);
                Assert.Equal(0, UserInterface.ActionYcordinates);
                Assert.Equal(-1, Console.In.Peek());
            }
            finally
            {
                Console.SetIn(console);
            }
        }
    }
}
