/*
 * Exercises the Windows Forms game through its private state. Each test gets a freshly shown form,
 * reads fields such as mineArray and playfieldNo by name, and presses buttons with PerformClick as
 * a player would. In mineArray a value of 9 marks a mine on the 8 by 8 board, and Cells uses that
 * to pick either mine or safe buttons. Start picks a level radio button, or none, before pressing
 * the start button, so the level has to be set first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace Minesweeper.Tests
{
    public sealed class Form1Tests : IDisposable
    {
        // The form as Main opens it.
        readonly Form1 form = new Form1();

        /// <summary>
        /// xUnit builds a new instance for each test, so every test starts with its own shown form,
        /// and Dispose releases it afterwards.
        /// </summary>
        public Form1Tests() { form.Show(); }

        public void Dispose() { form.Dispose(); }

        T Field<T>(string name) { return form.Get<T>(name); }

        string Label(string name) { return Field<Control>(name).Text; }

        IEnumerable<Button> Cells(bool mines)
        {
            // Both arrays are read again on each call, so after a restart the new board's buttons
            // are returned.
            int[,] mineArray = Field<int[,]>("mineArray");
            Button[,] cells = Field<Button[,]>("playfieldNo");
            for (int i = 0; i < 8; i++)
                for (int j = 0; j < 8; j++)
                    if ((mineArray[i, j] == 9) == mines)
                        yield return cells[i, j];
        }

        void Start(string level)
        {
            // A null level checks no radio button, which the theory shows gives the beginner's
            // five mines and four lives.
            if (level != null)
                Field<RadioButton>(level).Checked = true;
            Field<Button>("btnStartGame").PerformClick();
        }

        [Theory]
        [InlineData("radioBBeginner", 5, "4")]
        [InlineData("radioBIntermediate", 8, "3")]
        [InlineData("radioBPro", 10, "2")]
        [InlineData(null, 5, "4")]
        public void StartGamePlacesTheLevelsMinesAndGivesItsLives(string level, int mines, string lives)
        {
            Start(level);
            Assert.Equal(mines, Cells(true).Count());
            Assert.Equal(lives, Label("txtBLife"));
            Assert.Equal(mines.ToString(), Label("lblMiness"));
            // Counts the visible buttons that carry a Tag, which must come to the 8 × 8 = 64
            // cells.
            Assert.Equal(64, form.Controls.OfType<Button>().Count(b => b.Tag != null && b.Visible));
        }

        [Fact]
        public void ASafeCellShowsItsCountAndMovesTheCounters()
        {
            Start("radioBPro");
            Button cell = Cells(false).First();
            // A cell's Tag holds its Point, whose X and Y are passed to CountNeighbourMines, so
            // the shown text must equal the count computed for that position.
            var at = (System.Drawing.Point)cell.Tag;
            cell.PerformClick();
            Assert.Equal(form.Call("CountNeighbourMines", at.X, at.Y).ToString(), cell.Text);
            Assert.False(cell.Enabled);
            // One of the 64 cells is open, so the counters read 1 and 63.
            Assert.Equal("1", Label("lblopenFieldss"));
            Assert.Equal("63", Label("lblclosedFields"));
        }

        [Fact]
        public void EachMineCostsALifeAndTheLastShowsGameOverAndStopsTheTimer()
        {
            Start("radioBPro");
            // The pro level has two lives, so two mine clicks suffice. The first leaves one life
            // and no game-over picture; the second reaches zero, shows pBGameOver and stops
            // timer2.
            Button[] mines = Cells(true).ToArray();
            mines[0].PerformClick();
            Assert.Equal("💣", mines[0].Text);
            Assert.Equal("1", Label("txtBLife"));
            Assert.False(Field<Control>("pBGameOver").Visible);
            mines[1].PerformClick();
            Assert.Equal("0", Label("txtBLife"));
            Assert.True(Field<Control>("pBGameOver").Visible);
            Assert.False(Field<Timer>("timer2").Enabled);
        }

        [Fact]
        public void OpeningEverySafeCellShowsGameWon()
        {
            Start("radioBIntermediate");
            // The safe buttons are copied to an array first, and the won picture must stay hidden
            // until the last of them is clicked.
            foreach (Button cell in Cells(false).ToArray())
            {
                Assert.False(Field<Control>("pBGameWon").Visible);
                cell.PerformClick();
            }
            Assert.True(Field<Control>("pBGameWon").Visible);
            Assert.False(Field<Timer>("timer2").Enabled);
        }

        [Fact]
        public void RestartGivesAFreshBoardAndHomeShowsTheLevelsAgain()
        {
            Start("radioBPro");
            Button[] mines = Cells(true).ToArray();
            mines[0].PerformClick();
            mines[1].PerformClick();
            Field<Button>("btnRestart").PerformClick();
            // Restart builds new buttons: the old mine button is no longer among the form's
            // controls, and every new one is enabled with a blank text.
            Assert.DoesNotContain(mines[0], form.Controls.OfType<Button>());
            Assert.All(Cells(true).Concat(Cells(false)), b => Assert.True(b.Enabled && b.Text == " "));
            Assert.Equal(10, Cells(true).Count());
            // The pro level is kept, so there are again two lives and ten mines, and both counters
            // return to their start values.
            Assert.Equal("2", Label("txtBLife"));
            Assert.Equal("0", Label("lblopenFieldss"));
            Assert.Equal("64", Label("lblclosedFields"));
            Assert.False(Field<Control>("pBGameOver").Visible);

            // Home brings back the start screen and removes every tagged cell button.
            Field<Button>("btnHome").PerformClick();
            Assert.True(Field<Control>("btnStartGame").Visible);
            Assert.True(Field<Control>("levelsLayout").Visible);
            Assert.False(Field<Control>("btnRestart").Visible);
            Assert.DoesNotContain(form.Controls.OfType<Button>(), b => b.Tag != null);
        }

        [Fact]
        public void CountNeighbourMinesCountsThreeAtCornersAndFiveAtEdges()
        {
            // mineArray is replaced directly, with no game started. With every cell a mine, the
            // counts are 3 at a corner, 5 at an edge and 8 inside, so here the cell itself is not
            // counted.
            var everywhere = new int[8, 8];
            for (int i = 0; i < 8; i++)
                for (int j = 0; j < 8; j++)
                    everywhere[i, j] = 9;
            form.Set("mineArray", everywhere);
            Assert.Equal(3, form.Call("CountNeighbourMines", 0, 0));
            Assert.Equal(3, form.Call("CountNeighbourMines", 7, 7));
            Assert.Equal(5, form.Call("CountNeighbourMines", 0, 4));
            Assert.Equal(5, form.Call("CountNeighbourMines", 4, 7));
            Assert.Equal(8, form.Call("CountNeighbourMines", 4, 4));
        }
    }
}
