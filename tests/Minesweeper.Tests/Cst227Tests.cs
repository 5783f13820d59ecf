/*
 * Drives the console game end to end. Game builds a 10 by 10 board, replaces its random mines with
 * a chosen pattern and recounts the neighbours. Play then feeds typed moves through a redirected
 * console and returns all the printed text. Moves are typed as a 1-based row, then a 1-based
 * column, so "1\n6" picks board[0, 5]. Three tests use Wall, a full column of ten mines at index 4
 * that splits the board into two mine-free regions.
 */
using System;
using System.IO;
using System.Linq;
using CST227_Milestone1;
using Xunit;

namespace Minesweeper.Tests
{
    public class Cst227Tests
    {
        /// <summary>The game of 10 as Main sets it up, with the mines moved to where mine says.</summary>
        static MinesweeperGame Game(Func<int, int, bool> mine)
        {
            var game = new MinesweeperGame(10);
            game.initializeGameBoard();
            game.activateRandomCells();
            // The mines are overwritten only after activateRandomCells has placed its own, and are
            // counted only after that; calling setLiveNeighbors before this loop would leave
            // counts for the random layout.
            foreach (GameCell cell in game.getGameBoard())
                cell.Live = mine(cell.Row, cell.Column);
            game.setLiveNeighbors();
            return game;
        }

        static bool Wall(int row, int column) { return column == 4; }

        /// <summary>Plays the game as Main does, with the input typed in.</summary>
        static string Play(MinesweeperGame game, string input)
        {
            // The real console streams are kept so the finally block can restore them even when
            // playGame throws.
            TextReader keyboard = Console.In;
            TextWriter screen = Console.Out;
            var output = new StringWriter();
            Console.SetIn(new StringReader(input));
            Console.SetOut(output);
            try
            {
                game.displayGameBoard();
                ((IPlayable)game).playGame();
            }
            finally
            {
                Console.SetIn(keyboard);
                Console.SetOut(screen);
            }
            return output.ToString();
        }

        [Fact]
        public void ACellOpensAZeroOpensItsRegionAndAMineEndsTheGame()
        {
            var game = Game(Wall);
            // The moves are (1,6), the 2 beside the wall on the top row, then (5,1), a zero that
            // opens columns 0 to 3, then (1,5), a mine, which ends the game.
            string output = Play(game, "1\n6\n5\n1\n1\n5\n");
            GameCell[,] board = game.getGameBoard();
            Assert.True(board[0, 5].Visited);
            Assert.False(board[1, 5].Visited);
            Assert.All(board.Cast<GameCell>(), c => Assert.Equal(c.Column < 4 || c.Row == 0 && c.Column == 5, c.Visited));
            // The text is split at the last " _____ " border. The part before it must hold rows as
            // they look during play, with ? for closed cells and ~ for opened zeros. The part
            // after it comes from the final board, which shows zeros as 0 and the mine as *.
            // Column 3 reads 3 below the top row because it touches three wall cells, and 2 on the
            // top row.
            string beforeEnd = output.Substring(0, output.LastIndexOf(" _____ "));
            Assert.Contains("|  2  |  ?  ", beforeEnd);
            Assert.Contains("|  ~  |  ~  |  ~  |  3  |  ?  ", beforeEnd);
            Assert.Contains("|  0  |  0  |  0  |  3  |  *  |  3  |  0  ", output.Substring(beforeEnd.Length));
            Assert.EndsWith("GAME OVER" + Environment.NewLine, output);
        }

        [Fact]
        public void ARepeatedCellAnOutOfRangeCellAndANonNumberAreAnsweredAndAskedAgain()
        {
            // Six row prompts appear: the good pick, the repeat, row 0, column 11, the x typed at
            // the row prompt and the final mine at (1,5).
            string output = Play(Game(Wall), "1\n6\n1\n6\n0\n3\n3\n11\nx\n1\n5\n");
            Assert.Equal(6, output.Split(new[] { "Enter a row number between 1 and 10" }, StringSplitOptions.None).Length - 1);
            Assert.Single(output.Split('\n'), l => l.StartsWith("This cell has already been visited"));
            Assert.Equal(2, output.Split('\n').Count(l => l.StartsWith("You entered an out of bounds coordinate.")));
            Assert.Single(output.Split('\n'), l => l.StartsWith("You can only enter whole numbers between 1 and 10"));
            Assert.Contains("GAME OVER", output);
        }

        [Fact]
        public void OpeningTheLastSafeCellWins()
        {
            // (1,1) is a zero that opens columns 0 to 3, and (1,8) opens columns 5 to 9, so all 90
            // safe cells are then open.
            string output = Play(Game(Wall), "1\n1\n1\n8\n");
            Assert.EndsWith("YOU WIN!" + Environment.NewLine, output);
        }

        [Fact]
        public void SetLiveNeighborsCountsThreeAtCornersAndFiveAtEdges()
        {
            // Every cell is a mine but the corners and the middle of each edge; (5, 5) is a mine.
            var game = Game((r, c) => !((r % 9 == 0 || r == 5) && (c % 9 == 0 || c == 5) && r + c != 10));
            GameCell[,] board = game.getGameBoard();
            foreach (var corner in new[] { board[0, 0], board[0, 9], board[9, 0], board[9, 9] })
                Assert.Equal(3, corner.LiveNeighbors);
            foreach (var edge in new[] { board[0, 5], board[9, 5], board[5, 0], board[5, 9] })
                Assert.Equal(5, edge.LiveNeighbors);
            // A mine's count here includes itself: (5,5) and its eight neighbours are all mines,
            // giving 9.
            Assert.Equal(9, board[5, 5].LiveNeighbors);
        }

        [Fact]
        public void CheckNeighborsOpensAZeroRegionWithItsRimAndNoMine()
        {
            var game = Game((r, c) => r == 5 && c == 5);
            // The start cell is marked first because the assertion needs it visited too. The lone
            // mine leaves every other cell either a zero or a rim cell with a count of 1, all
            // connected, so everything but the mine opens.
            game.getGameBoard()[0, 0].Visited = true;
            game.checkNeighbors(0, 0);
            Assert.All(game.getGameBoard().Cast<GameCell>(), c => Assert.Equal(!c.Live, c.Visited));
        }
    }
}
