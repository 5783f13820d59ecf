using System;
using System.Windows.Forms;
using System.Drawing;
using System.Collections.Generic;
using System.IO;

namespace Minesweeper
{

    /// <summary>
    /// basis of all
    /// includes enginestructure
    /// contains all for playing minesweeper except of the grafic surface
    /// gets a Panel and displays the game in it
    /// </summary>
    class Engine
    {
        /// <summary>
        /// defines the max possibilitys for the size of a playfield
        /// </summary>
        static int max_heigth_blocks = 24;
        static int max_width_blocks = 30;
        /// <summary>
        /// Upper bounds for custom boards: mines may fill at most 93 percent of the cells, so
        /// InitPlayArray can still find free cells for its random placement.
        /// </summary>
        static int max_mine_prozent = 93;

        int mine;
        int height_blocks;
        int width_blocks;
        /// <summary>
        /// Preset level 1 to 3, which picks the best-time line in the file. Custom boards leave it
        /// at 0, so no file is read or written.
        /// </summary>
        int line;
        TableLayoutPanel tableLayoutPanel;
        /// <summary>
        /// Cell states, indexed [column, row]: 0 = no mine and still covered, 1 = mine, 2 =
        /// uncovered. It stays null until the first left click places the mines.
        /// </summary>
        int[,] playarray;
        /// <summary>
        /// Set when Prepare or Reset starts the timer, so the measured time also counts any wait before the
        /// first click.
        /// </summary>
        DateTime start;
        internal Timer timer;
        Label time;



        /// <summary>
        /// initialize an engine and 
        /// prepare it
        /// </summary>
        /// <param name="difficulty">sets the paramters of height,width, count of mines</param>
        public Engine(int difficulty)
        {
            // Any value other than 1, 2 or 3 leaves mine, both sizes and line at 0.
            switch (difficulty)
            {
                case 1:
                    mine = 10;
                    height_blocks = 8;
                    width_blocks = 8;
                    line = 1;
                    break;
                case 2:
                    mine = 40;
                    height_blocks = 16;
                    width_blocks = 16;
                    line = 2;
                    break;
                case 3:
                    mine = 99;
                    height_blocks = 16;
                    width_blocks = 30;
                    line = 3;
                    break;

            }
        }

        /// <summary>
        /// Custom board. Only upper limits are applied, and line stays 0, so no best time is
        /// stored.
        /// </summary>
        public Engine(int width_blocks, int height_blocks, int mine)
        {
            if (height_blocks > max_heigth_blocks)
            {
                height_blocks = max_heigth_blocks;
            }
            if (width_blocks > max_width_blocks)
            {
                width_blocks = max_width_blocks;
            }

            // This uses the already capped sizes. Example: 10 x 10 allows at most 100 * 0.93 = 93
            // mines; 9 x 9 gives 75.33, which Convert.ToInt32 rounds to 75.
            double temp = height_blocks * width_blocks * (max_mine_prozent / 100.0);
            if (mine > temp)
            {
                mine = Convert.ToInt32(temp);
            }
            this.mine = mine;
            this.height_blocks = height_blocks;
            this.width_blocks = width_blocks;
        }
        /// <summary>
        /// resizes the tablelayoutpanel en the playfield-panel
        /// </summary>
        /// <param name="playarea">
        /// playfield
        /// </param>
        public void Resize(Panel playarea)
        {
            // Centres the panel in its parent using integer division; a parent 800 wide and a
            // panel 400 wide give x = 200. tableLayoutPanel exists only after Prepare, so this
            // must run after it.
            playarea.Location = new Point((playarea.Parent.Width - playarea.Width) / 2, (playarea.Parent.Height - playarea.Height) / 2);
            this.tableLayoutPanel.Size = playarea.Size;
        }
        /// <summary>
        /// resets the game to play on the same playfield again
        /// </summary>
        public void Reset()
        {
            if (playarray == null) return;
            // i walks columns and j walks rows, matching GetControlFromPosition(column, row) and
            // playarray[column, row].
            for (int i = 0; i < width_blocks; i++)
            {
                for (int j = 0; j < height_blocks; j++)
                {
                    //makes all playarea buttons clickable, each with one listener
                    tableLayoutPanel.GetControlFromPosition(i, j).MouseDown -= Engine_MouseDown;
                    tableLayoutPanel.GetControlFromPosition(i, j).MouseDown += Engine_MouseDown;
                    //resets the design, the marks and the mines shown
                    (tableLayoutPanel.GetControlFromPosition(i, j) as Button).BackgroundImage = null;
                    (tableLayoutPanel.GetControlFromPosition(i, j) as Button).Tag = null;
                    (tableLayoutPanel.GetControlFromPosition(i, j) as Button).BackColor = Color.LightGray;
                    (tableLayoutPanel.GetControlFromPosition(i, j) as Button).ForeColor = Color.Black;
                    //resets playarray and clean up textes
                    if (playarray[i, j] == 2)
                    {
                        (tableLayoutPanel.GetControlFromPosition(i, j) as Button).Text = "";
                        // Only uncovered cells go back to 0. Mines keep the value 1, so a restart
                        // replays the same mine layout.
                        playarray[i, j] = 0;
                    }


                }
            }

            //enable the playfield again
            tableLayoutPanel.Enabled = true;
            //start counting again
            time.Text = "0";
            start = DateTime.Now;
            timer.Start();
        }

        /// <summary>
        /// prepares the playfield
        /// </summary>
        /// <param name="playarea">
        /// playfield
        /// </param>
        /// <param name="time">
        /// Label on which the time is displayed
        /// </param>
        public void Prepare(Panel playarea, Label time)
        {
            // The label is the counter itself: Timer_Tick adds 1 to its number each second.
            time.Text = "0";
            this.time = time;
            //preinitialize timer
            timer = new Timer();
            timer.Interval = 1000;
            timer.Tick += Timer_Tick;

            //center playarea
            playarea.Location = new Point((playarea.Parent.Width - playarea.Width) / 2, (playarea.Parent.Height - playarea.Height) / 2);
            //build tableLayoutPanel
            tableLayoutPanel = new TableLayoutPanel()
            {   //place in playarea
                Parent = playarea,
                ColumnCount = width_blocks,
                RowCount = height_blocks,
                Size = playarea.Size,
                //wie die Linien gezeichnet werden
                CellBorderStyle = TableLayoutPanelCellBorderStyle.Single,
                //remove margin
                Margin = new Padding(0)

            };

            //adopte to resolution
            tableLayoutPanel.RowStyles.Clear();
            // Percent sizes use integer division; 16 rows give 100 / 16 = 6 percent each. Every
            // row gets the same share, so the rows still split the panel evenly.
            for (int i = 0; i < height_blocks; i++)
                tableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Percent, 100 / height_blocks));
            tableLayoutPanel.ColumnStyles.Clear();
            for (int i = 0; i < width_blocks; i++)
                tableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100 / width_blocks));

            //create buttons and paint them into the tablelayoutpanel
            for (int i = 0; i < height_blocks * width_blocks; i++)
            {
                // Buttons are added row by row, left to right, each at its own cell, which Mono's
                // GetControlFromPosition needs. Engine_MouseDown relies on this order to turn a
                // control index into a row and a column.
                Button b = new Button()
                {   //make the button resize to fill the full space
                    Dock = DockStyle.Fill,
                    //places the text in the middle
                    TextAlign = ContentAlignment.MiddleCenter,
                    //removes border
                    FlatStyle = FlatStyle.Flat,
                    BackColor = Color.LightGray,
                    //removes margin
                    Margin = new Padding(0)
                };

                //add a event listener 
                b.MouseDown += Engine_MouseDown;

                //add button
                tableLayoutPanel.Controls.Add(b, i % width_blocks, i / width_blocks);
            }

            //start counting
            start = DateTime.Now;
            timer.Start();
        }

        /// <summary>
        /// Counts the played time, and than writes it to time label.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Timer_Tick(object sender, EventArgs e)
        {
            // If the label text is not a whole number, the tick is skipped and the text stays as
            // it is.
            try
            {
                time.Text = "" + (Convert.ToInt32(time.Text) + 1);
            }
            catch (Exception) { }
        }


        /// <summary>
        /// if the player clicks on a button in the playarea(tablelayoutpanel)
        /// this methode react and checks needfull
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Engine_MouseDown(object sender, MouseEventArgs e)
        {
            // checks which button called it, and then calculate witch column and row this is
            int index = tableLayoutPanel.Controls.IndexOf(sender as Control);
            // Example: on a board 8 wide, index 19 is row 2, column 3.
            int row = index / width_blocks;
            int column = index % width_blocks;

            // A left click is ignored on cells showing a flag or question mark, because those
            // cells have a BackgroundImage.
            if (e.Button == MouseButtons.Left)
            {
                //initialize the array when its the first mouseclick
                if ((sender as Button).BackgroundImage == null)
                {
                    // Mines are placed on the first left click, with the clicked cell kept free,
                    // so the first click never hits a mine.
                    if (playarray == null)
                    {
                        InitPlayArray(column, row);
                    }
                    Check(column, row, sender as Control);
                    CheckWin();

                }

            }
            else if (e.Button == MouseButtons.Right)
            {
                // White marks an uncovered cell or a revealed mine, and such cells cannot be
                // marked. Tag cycles from none to flag to question mark and back to none.
                if ((sender as Button).BackColor != Color.White)
                {
                    if ((sender as Button).Tag == null)
                    {
                        (sender as Button).BackgroundImage = Properties.Resources.flag;
                        (sender as Button).BackgroundImageLayout = ImageLayout.Zoom;
                        (sender as Button).Tag = "flag";
                    }
                    else if ((sender as Button).Tag.ToString().Equals("flag"))
                    {
                        (sender as Button).BackgroundImage = Properties.Resources.question_mark;
                        (sender as Button).Tag = "question_mark";
                    }
                    else
                    {
                        (sender as Button).BackgroundImage = null;
                        (sender as Button).Tag = null;
                    }
                }

            }
            else if (e.Button == MouseButtons.Middle && playarray != null)
            {
                // Runs Check on each neighbour of the clicked cell.
                Search(column, row);
                CheckWin();
            }


        }


        /// <summary>
        /// checks of it there is a mine or how many mines are arround it
        /// if there is a mine it ends the game
        /// it there is no mine its calls the search methode in which it
        /// calls the methode again for the neighbour fields(fields witch are Left, Right, Up, Down)
        /// </summary>
        /// <param name="column"></param>
        /// <param name="row"></param>
        /// <param name="control"></param>
        private void Check(int column, int row, Control control)
        {
            // Nothing happens for a control that is not a Button.
            if (control as Button == null)
            {

            }
            else
            {
                //process only thos buttons which aren't mapped
                if ((control as Button).BackgroundImage != null)
                {
                    return;
                }

                //playarray
                //0 - no mine; playfield not clicked
                //1 - mine; playfield not clicked
                //2 - playfield clicked
                if (playarray[column, row] == 0)
                {
                    //set backgroundcolor to white - better for the player to see the click over
                    tableLayoutPanel.GetControlFromPosition(column, row).BackColor = Color.White;

                    //remove event
                    tableLayoutPanel.MouseDown -= Engine_MouseDown;

                    //change playarray
                    playarray[column, row] = 2;


                    // The cell was set to 2 before this count and before Search, so recursive
                    // calls from its neighbours see it as uncovered, and the flood fill ends.
                    int count = SearchMine(column, row);

                    //no mines - call search methode
                    switch (count)
                    {
                        case 0:
                            // A cell with no neighbouring mines uncovers all of its neighbours,
                            // which can cascade across the board.
                            Search(column, row);
                            break;
                        /*
                     * mine - writes the countvalue corresponding to the field color the field
                     * 1 - Blue
                     * 2 - Green
                     * 3 - Red
                     * 4 - Purple
                     * 5 - Maroon
                     * 6 - Turquoise
                     * 7 - Black
                     * 8 - Gray
                     */
                        case 1:
                            control.Text = "1";
                            control.ForeColor = Color.Blue;
                            break;
                        case 2:
                            control.Text = "2";
                            control.ForeColor = Color.Green;
                            break;
                        case 3:
                            control.Text = "3";
                            control.ForeColor = Color.Red;
                            break;
                        case 4:
                            control.Text = "4";
                            control.ForeColor = Color.Purple;
                            break;
                        case 5:
                            control.Text = "5";
                            control.ForeColor = Color.Maroon;
                            break;
                        case 6:
                            control.Text = "6";
                            control.ForeColor = Color.Turquoise;
                            break;
                        case 7:
                            control.Text = "7";
                            control.ForeColor = Color.Black;
                            break;
                        case 8:
                            control.Text = "8";
                            control.ForeColor = Color.Gray;
                            break;
                    }
                }
                // a mine was click - game over
                else if (playarray[column, row] == 1)
                {
                    Console.WriteLine("End");


                    //stop counting
                    timer.Stop();

                    //remove all listeners and paint mines
                    for (int i = 0; i < width_blocks; i++)
                        for (int j = 0; j < height_blocks; j++)
                        {
                            //remove the listener
                            tableLayoutPanel.GetControlFromPosition(i, j).MouseDown -= Engine_MouseDown;

                            // Every mine is shown on loss. Flags on cells without a mine are left
                            // as they are.
                            if (playarray[i, j] == 1)
                            {
                                //paint a mine
                                (tableLayoutPanel.GetControlFromPosition(i, j) as Button).BackgroundImage = Properties.Resources.mine;
                                (tableLayoutPanel.GetControlFromPosition(i, j) as Button).BackgroundImageLayout = ImageLayout.Zoom;
                                tableLayoutPanel.GetControlFromPosition(i, j).BackColor = Color.White;
                            }

                        }
                    //end game
                    tableLayoutPanel.Enabled = false;


                }
            }

        }

        /// <summary>
        /// calls methode check foreach neighbour field (Left, Right, Up, Down)
        /// </summary>
        /// <param name="column"></param>
        /// <param name="row"></param>
        private void Search(int column, int row)
        {
            //left
            if (column != 0)
            {
                // All eight neighbours are visited. Each bounds test keeps the index inside the
                // grid.
                Check(column - 1, row, tableLayoutPanel.GetControlFromPosition(column - 1, row));
                //target - left up
                if (row != 0)
                {
                    Check(column - 1, row - 1, tableLayoutPanel.GetControlFromPosition(column - 1, row - 1));
                }
                //target - left down
                if (row != height_blocks - 1)
                {
                    Check(column - 1, row + 1, tableLayoutPanel.GetControlFromPosition(column - 1, row + 1));
                }
            }
            //right
            if (column != width_blocks - 1)
            {
                {
                    Check(column + 1, row, tableLayoutPanel.GetControlFromPosition(column + 1, row));
                    //target - right up
                    if (row != 0)
                    {
                        Check(column + 1, row - 1, tableLayoutPanel.GetControlFromPosition(column + 1, row - 1));
                    }
                    //target - right down
                    if (row != height_blocks - 1)
                    {
                        Check(column + 1, row + 1, tableLayoutPanel.GetControlFromPosition(column + 1, row + 1));
                    }
                }
            }
            //up
            if (row != 0)
            {
                Check(column, row - 1, tableLayoutPanel.GetControlFromPosition(column, row - 1));
            }
            //down
            if (row != height_blocks - 1)
            {
                Check(column, row + 1, tableLayoutPanel.GetControlFromPosition(column, row + 1));
            }
        }

        /// <summary>
        /// searches all neigbour fields if there is a mine returns count
        /// </summary>
        /// <param name="column"></param>
        /// <param name="row"></param>
        /// <returns>
        /// how many mines are arround the field
        /// </returns>
        private int SearchMine(int column, int row)
        {
            // Counts only cells in state 1. Corner cells have three neighbours and edge cells
            // five, so the result is 0 to 8.
            int count = 0;
            //left
            if (column != 0)
            {
                if (playarray[column - 1, row] == 1)
                {
                    count++;
                    Console.WriteLine("Mine: " + (column - 1) + ", " + (row));
                }

                //left up
                if (row != 0)
                {
                    if (playarray[column - 1, row - 1] == 1)
                    {
                        count++;
                        Console.WriteLine("Mine: " + (column - 1) + ", " + (row - 1));
                    }

                }
                //left down
                if (row != height_blocks - 1)
                {
                    if (playarray[column - 1, row + 1] == 1)
                    {
                        count++;
                        Console.WriteLine("Mine: " + (column - 1) + ", " + (row + 1));
                    }
                }

            }
            //right
            if (column != width_blocks - 1)
            {
                if (playarray[column + 1, row] == 1)
                {
                    count++;
                    Console.WriteLine("Mine: " + (column + 1) + ", " + (row));
                }


                //right up
                if (row != 0)
                {
                    if (playarray[column + 1, row - 1] == 1)
                    {
                        count++;
                        Console.WriteLine("Mine: " + (column + 1) + ", " + (row - 1));
                    }

                }
                //right down
                if (row != height_blocks - 1)
                {
                    if (playarray[column + 1, row + 1] == 1)
                    {
                        count++;
                        Console.WriteLine("Mine: " + (column + 1) + ", " + (row + 1));
                    }
                }

            }
            //up
            if (row != 0)
            {
                if (playarray[column, row - 1] == 1)
                {
                    count++;
                    Console.WriteLine("Mine: " + (column) + ", " + (row - 1));
                }

            }
            //down
            if (row != height_blocks - 1)
            {
                if (playarray[column, row + 1] == 1)
                {
                    count++;
                    Console.WriteLine("Mine: " + (column) + ", " + (row + 1));
                }
            }
            return count;
        }


        /// <summary>
        /// initialize the two dimensional array that represent
        /// the playfield and places the mines on it
        /// </summary>
        /// <param name="column"></param>
        /// <param name="row"></param>
        private void InitPlayArray(int column, int row)
        {
            //initialize array
            playarray = new int[width_blocks, height_blocks];

            //reset each field in the array
            for (int i = 0; i < width_blocks; i++)
                for (int j = 0; j < height_blocks; j++)
                    playarray[i, j] = 0;

            //Playfield is ending with value 2 (false)
            playarray[column, row] = 2;

            //Playing field is ending with value 0 (true)
            //insert mines
            Random random = new Random();
            for (int i = 0; i < mine;)
            {
                int randomColumn = random.Next(width_blocks);
                int randomRow = random.Next(height_blocks);
                // Random picks may repeat, or may hit the clicked cell, which is held at 2 for
                // now. Only picks on cells that are still 0 count, so the loop retries until it is
                // done.
                if (playarray[randomColumn, randomRow] == 0)
                {
                    playarray[randomColumn, randomRow] = 1;
                    i++;
                }
            }
            // The clicked cell returns to 0, so the Check that follows uncovers it like any other
            // free cell.
            playarray[column, row] = 0;
        }

        /// <summary>
        /// checks the playfield whether the game is over 
        /// without losing or not.
        /// </summary>
        private void CheckWin()
        {
            //searches all playfields if they are not Playfieldclicked should be mines
            //only when all playfields (expect the mines) are clicked, the game is finish
            for (int i = 0; i < height_blocks; i++)
            {
                for (int j = 0; j < width_blocks; j++)
                {
                    // A 0 cell is a free cell that is still covered. Mines are 1, so they never
                    // block the win.
                    if (playarray[j, i] == 0)
                    {
                        return;
                    }
                }
            }

            //earn
            tableLayoutPanel.Enabled = false;
            // The time counts from Prepare or Reset and keeps fractions, so it can differ from the whole
            // seconds shown in the label.
            timer.Stop();
            //calculate duration
            double duration = (DateTime.Now - start).TotalSeconds;



            //dislayes detected time
            //checks wether the game was custom or not
            if (line != 0)
            {
                // One line per preset level: level 1 is bestTimes[0] and level 3 is bestTimes[2].
                List<String> bestTimes = new List<String>();
                //check if directories and files exist if not create them
                if (Directory.Exists("C:\\temp") == false)
                {
                    Directory.CreateDirectory("C:\\temp");
                }
                //create directory if not existing
                if (Directory.Exists("C:\\temp\\minesweeper") == false)
                {
                    Directory.CreateDirectory("C:\\temp\\minesweeper");
                }
                //create file if not existing
                if (File.Exists("C:\\temp\\minesweeper\\data.txt") == false)
                {
                    // Without a file, every level starts at 10000 seconds, so any win faster than
                    // that sets a best time.
                    bestTimes.Add("" + 10000.0);
                    bestTimes.Add("" + 10000.0);
                    bestTimes.Add("" + 10000.0);
                }
                else
                {
                    //read file
                    StreamReader file = new StreamReader("C:\\temp\\minesweeper\\data.txt");
                    // An existing file needs at least as many lines as the level number, or
                    // bestTimes[line - 1] is out of range.
                    while (file.EndOfStream == false)
                    {
                        bestTimes.Add(file.ReadLine());
                    }
                    file.Dispose();
                }
                //check whether the time is a new highscore
                if (Convert.ToDouble(bestTimes[line - 1]) > duration)
                {
                    bestTimes[line - 1] = "" + duration;
                    // The whole file is rewritten, and the lines of the other levels stay
                    // unchanged.
                    StreamWriter sw = new StreamWriter("C:\\temp\\minesweeper\\data.txt");
                    for (int i = 0; i < bestTimes.Count; i++)
                    {
                        sw.WriteLine(bestTimes[i]);
                    }
                    sw.Dispose();
                    MessageBox.Show("new highscoore\ntime: " + duration + " sek", "new highscoore");
                }
                else
                {
                    MessageBox.Show("time: " + duration + " sek", "time");
                }
            }
            //if the game was custom
            else
            {
                // Custom boards only show the time and never touch the file.
                MessageBox.Show("time: " + duration + " sek", "time");
            }
        }


    }
}
