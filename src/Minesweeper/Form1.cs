/*
 * Runs an 8×8 Minesweeper game on the form. A start click hides the level menu, places a
 * level-dependent number of mines in mineArray (9 marks a mine), builds a grid of buttons in
 * playfieldNo whose Tag holds their array indices, and starts a one-second display timer. Each
 * grid click reveals a mine or a neighbour count, updates the shared counters and checks for a
 * loss (lives at zero) or a win (all safe cells opened). Home and Restart both remove and dispose
 * the grid buttons and reset the counters; Restart then builds a fresh game at the level still
 * selected.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;



namespace Minesweeper
{
    public partial class Form1 : Form


    {

        //Variablen:
        int[,] mineArray = new int[8, 8];
        /// <summary>
        /// Lives left; set from Life() when a game starts and lowered by one for each mine clicked.
        /// </summary>
        int lifecounter = 0;
        /// <summary>
        /// Number of mines actually placed by placeMine; GameWon uses it to derive how many safe
        /// cells there are.
        /// </summary>
        int placedMines = 0;
        /// <summary>
        /// Seconds shown by the timer label; StartTimer displays it and then adds one, EndTimer
        /// puts it back to 0.
        /// </summary>
        int elapsedSeconds = 0;
        /// <summary>
        /// Clicked cells, mines included; each button is disabled after its click, so a cell counts
        /// only once.
        /// </summary>
        int openFields = 0;
        /// <summary>
        /// Clicked cells without a mine; GameWon compares it with 64 minus placedMines.
        /// </summary>
        int openSafeField = 0;
        /// <summary>
        /// Grid buttons indexed the same way as mineArray, so [i, j] in both refers to one cell.
        /// </summary>
        Button[,] playfieldNo = new Button[8, 8];
        /// <summary>
        /// Starts at 64, the 8×8 cell count, and falls by one per click; Home and Restart set it
        /// back to 64.
        /// </summary>
        int closedFieldsCount = 64;

        //Initialisierung des Forms
        public Form1()
        {
            InitializeComponent();

        }

        //Mit Klick "Start Game" wird das Game gestartet
        private void btnStartGame_Click(object sender, EventArgs e)
        {
            // goToGame runs first so the board and labels exist; StartTimer then shows the clock
            // and arms the tick.
            goToGame();
            StartTimer();
        }
        //Beim Klick von GoToGame werden die anderen Methoden im Anzeigefenster angezeigt:
        private void goToGame()
        {

            // Mines go into a new mineArray before the buttons are built; the click handler reads
            // both by the same indices.
            placeMine();
            playfield();
            // disableObjects also hides the counter labels and enableObjects shows them again, so
            // this order ends with the counters visible.
            disableObjects();
            enableObjects();
            // Lives come from the same radio button choice that set the mine count.
            lifecounter = Life();
            txtBLife.Text = Convert.ToString(lifecounter);
            lblMiness.Text = Convert.ToString(placedMines);
            lblclosedFields.Text = Convert.ToString(closedFieldsCount);
                        
            

        }

        //Player-Menue Text/Buttons etc ausblenden
        private void disableObjects()
        {
            //Text/Buttons ausblenden:
            lblLevel.Visible = false;
            radioBBeginner.Visible = false;
            radioBIntermediate.Visible = false;
            radioBPro.Visible = false;
            btnStartGame.Visible = false;
            levelsLayout.Visible = false;
            lblopenFieldss.Visible = false;
            lblopenFields.Visible = false;
            lblMiness.Visible = false;
            lblMines.Visible = false;
            lblclosedField.Visible = false;
            lblclosedFields.Visible = false;



        }

        //neue Seite für Home
        private void goHome()
        {
            //Text/Buttons anzeigen:
            btnStartGame.Visible = true;
            radioBBeginner.Visible = true;
            radioBIntermediate.Visible = true;
            radioBPro.Visible = true;
            lblLevel.Visible = true;

            //Playground und Gameoperation ausblenden:
            txtBLife.Visible = false;
            lblLife.Visible = false;
            btnRestart.Visible = false;
            lblTimer.Visible = false;
            lblTimerTxt.Visible = false;
            timer2.Enabled = false;
            btnHome.Visible = false;
            levelsLayout.Visible = true;
            pBGameOver.Visible = false;
            pBGameWon.Visible = false;

            //Zähler:
            lblopenFieldss.Text = Convert.ToString(openFields);
            lblMiness.Visible = false;
            lblMines.Visible = false;
            lblopenFields.Visible = false;
            lblopenFieldss.Visible = false;
            lblclosedField.Visible = false;
            lblclosedFields.Visible = false;



        }
        //Playground Felder etc einblenden
        private void enableObjects()
        {
            txtBLife.Visible = true;
            lblLife.Visible = true;
            btnRestart.Visible = true;
            lblTimer.Visible = true;
            lblTimerTxt.Visible = true;
            timer2.Enabled = true;
            btnHome.Visible = true;
            //Zähler:
            lblopenFields.Visible = true;
            lblopenFieldss.Visible = true;
            lblMiness.Visible = true;
            lblMines.Visible = true;
            lblclosedField.Visible = true;
            lblclosedFields.Visible = true;
        }

        //Mit Klick auf ein Button im Playground:

        private void btn_Click(object sender, EventArgs e)
        {
            //Tag von Button wird ausgelesen:
            Button clickedButton = (Button)sender;
            // The Tag set in playfield holds (i, j); its X is the first array index, stored here
            // as y, and its Y the second, stored as x, so mineArray[y, x] and playfieldNo[y, x]
            // name the clicked cell.
            Point buttonTag = (Point)clickedButton.Tag;
            int y = buttonTag.X;
            int x = buttonTag.Y;

            //Zähler für geöffnete Felder:
            openFields++;
            // Both counters change before the mine check, so a mine click also counts as an opened
            // field.
            closedFieldsCount--;
            lblopenFieldss.Text = Convert.ToString(openFields);
            lblclosedFields.Text = Convert.ToString(closedFieldsCount);


            //Wenn Mine im Array dann Mine anzeigen:
            if (mineArray[y, x] == 9)
            {
                // A mine costs one life and stays shown and disabled; play goes on until GameOver
                // sees no lives left.
                playfieldNo[y, x].Text = "💣";
                playfieldNo[y, x].Enabled = false;
                playfieldNo[y, x].BackColor = Color.Red;
                lifecounter--;
                txtBLife.Text = Convert.ToString(lifecounter);
                GameOver();
            }
            //Wenn keine Mine im Array dann ausführen:
            else
            {
                //Wie viele Minen im Umfeld:

                int neighbouringMines = CountNeighbourMines(y, x);

                //Zahl als Text int umwandeln
                playfieldNo[y, x].BackColor = Color.AliceBlue;
                // The count is shown even when it is 0; neighbouring cells are not opened
                // automatically.
                playfieldNo[y, x].Text = neighbouringMines.ToString();
                playfieldNo[y, x].Enabled = false;
                openSafeField++;



                // Checked after every safe click; the win needs every non-mine cell opened, and
                // mine clicks do not count toward it.
                GameWon();

            }
        }

        //Spielfeld
        private void playfield()
        {

            //Variablen 
            int startY = 70;
            int startX = 70;
            // Buttons are 40 px on a 45 px pitch, leaving a 5 px gap; cell (i, j) lands at (70 +
            // 45·i, 70 + 45·j), e.g. (2, 3) at (160, 205).
            int buttonsize = 40;

            //Doppelten Schleife 
            for (int i = 0; i <= playfieldNo.GetUpperBound(0); i++)
            {
                // The outer index i moves right and the inner index j moves down, so the first
                // array index is the screen column.
                for (int j = 0; j <= playfieldNo.GetUpperBound(1); j++)
                {
                    //Button-Initialisierung + Eigeschaften/Position
                    Button button = new Button();
                    button.Width = buttonsize;
                    button.Height = buttonsize;
                    button.Click += new EventHandler(btn_Click);
                    button.Location = new Point(startX, startY);
                    button.BackColor = Color.LightBlue;
                    //damit Buttons im Form angezeigt werden:
                    button.Text = " ";

                    //PointType Koordinaten im ar:
                    button.Tag = new Point(i, j);

                    //ar mit Buttons füllen
                    button.Name = Convert.ToString(button);
                    Controls.Add(button);

                    //Nächste Button im Spielfeld zeichnen nach 45 Pixeln nach unten
                    startY += 45;
                    playfieldNo[i, j] = button;
                }
                //Nach 45 Pixeln nach rechts
                startX += 45;
                startY = 70;



            }


        }

        //Timer
        private void StartTimer()
        {

            // Shows the value before adding one, so 75 seconds reads as 1 m : 15 s and the counter
            // becomes 76; with the designer's 1000 ms interval that is one step per second.
            int minutes = elapsedSeconds / 60;
            int seconds = elapsedSeconds % 60;
            elapsedSeconds++;
            lblTimer.Text = Convert.ToString(minutes) + " m : " + Convert.ToString(seconds) + " s";

            // Lets the first call, from a start or restart click, arm the tick that then keeps
            // calling this method.
            timer2.Enabled = true;


        }
        //Timer Tick:
        private void timer2_Tick(object sender, EventArgs e)
        {
            StartTimer();

        }

        //Timer zurücksetzen:
        private void EndTimer()
        {
            if (elapsedSeconds != 0)
            {
                elapsedSeconds = 0;
            }

            // Label and counter are cleared together, so the next StartTimer call shows 0 m : 0 s.
            lblTimer.Text = "0 m : 0 s";
            timer2.Enabled = false;
        }

        //Level
        //int für aktuellen Level abrufen
        private int GetSelectedLevel()
        {
            // Returns the number of mines to place: 5, 8 or 10; if no button is checked, the
            // beginner count of 5 is used.
            if (radioBBeginner.Checked)
                return 5;
            else if (radioBIntermediate.Checked)
                return 8;
            else if (radioBPro.Checked)
                return 10;
            else
                return 5;

        }

        //Leben anhand Level
        private int Life()
        {

            // Lives run opposite to mines: 4, 3 or 2, and 4 if no level is checked.
            if (radioBBeginner.Checked)
                return 4;
            else if (radioBIntermediate.Checked)
                return 3;
            else if (radioBPro.Checked)
                return 2;
            else
                return 4;
        }

        //Minen platzieren
        private void placeMine()
        {

            mineArray = new int[8, 8];
            int selectedLevel = GetSelectedLevel();

            Random rndmMine = new Random();
            int cells = 8;

            placedMines = 0;
            lblMiness.Text = Convert.ToString(placedMines);
            //While-Schleife: Minen in Array
            while (placedMines < selectedLevel)
            {
                int row = rndmMine.Next(cells);
                int column = rndmMine.Next(cells);

                // A random hit on an existing mine is retried without counting, so exactly
                // selectedLevel distinct cells hold 9; with at most 10 of 64 cells the loop soon
                // ends.
                if (mineArray[row, column] != 9)
                {
                    mineArray[row, column] = 9;
                    placedMines++;
                }
            }

        }

        //Back to HomeScreen Button:
        private void btnHome_Click(object sender, EventArgs e)
        {
            // goHome hides the game, EndTimer stops and zeroes the clock, and DeleteButtons drops
            // the grid, so the next Start builds a new one.
            goHome();
            EndTimer();
            DeleteButtons();
            openSafeField = 0;
            openFields = 0;
            lblopenFieldss.Text = Convert.ToString(openFields);
            closedFieldsCount = 64;
            lblclosedFields.Text = Convert.ToString(closedFieldsCount);

        }

        //Buttons im Playground löschen:
        private void DeleteButtons()


        {
            // Each button is removed from the form and disposed; playfieldNo keeps the disposed
            // references until playfield replaces them.
            foreach (Button button in playfieldNo)
            {
                this.Controls.Remove(button);
                button.Dispose();
            }

           

        }



        //Wenn Life 0 dann Game Over:
        private void GameOver()
        {
            // Uses <= so that any count at or below zero ends the game.
            if (lifecounter <= 0)
            {
                pBGameOver.Visible = true;
                EndTimer();
            }
        }

        //Wenn alle offenen Felder geöffnet dann Sieg
        private void GameWon()
        {
            // Safe cells are derived from the mines actually placed, e.g. 64 − 8 = 56 at
            // intermediate.
            int fieldCountWoMines = 64 - placedMines;

            if (openSafeField >= fieldCountWoMines)
            {
                pBGameWon.Visible = true;
                EndTimer();
            }

        }

        //Restart Button: 
        private void btnRestart_Click(object sender, EventArgs e)
        {
            // EndTimer zeroes the clock, and StartTimer then shows 0 m : 0 s and moves the counter
            // to 1.
            EndTimer();
            StartTimer();
            timer2.Enabled = true;
            // The old buttons are reset and then removed and disposed, and goToGame places new
            // mines and builds a new grid at the level still checked.
            ResetButtons();
            DeleteButtons();
            goToGame();
            pBGameOver.Visible = false;
            txtBLife.Text = Convert.ToString(lifecounter);
            pBGameWon.Visible = false;
            // Cleared here because goToGame leaves openSafeField and openFields untouched.
            openSafeField = 0;
            openFields = 0;
            lblopenFieldss.Text = Convert.ToString(openFields);
            closedFieldsCount = 64;
            lblclosedFields.Text = Convert.ToString(closedFieldsCount);



        }


        //Restart Button zurücksetzen
        private void ResetButtons()
        {

            // Every playfieldNo entry must be a button still on the form, which holds while a game
            // board is shown.
            for (int row = 0; row < playfieldNo.GetLength(0); row++)
            {
                for (int col = 0; col < playfieldNo.GetLength(1); col++)
                {
                    playfieldNo[row, col].BackColor = Color.LightBlue;
                    playfieldNo[row, col].Text = "";
                    playfieldNo[row, col].Enabled = true;
                }
            }


        }


        //Minen in Umgebung zählen
        private int CountNeighbourMines(int y, int x)
        {

            int counter = 0;

            //lineLength und columnLength: Mine im Umkreis
            int lineLength = mineArray.GetLength(0);
            int columnLength = mineArray.GetLength(1);

            //Punkt auf X und Y prüfen:
            for (int line = y - 1; line <= y + 1; line++)
            {
                for (int column = x - 1; column <= x + 1; column++)
                {
                    // The cell itself is skipped and cells outside the array are ignored, so a
                    // corner such as (0, 0) checks only three neighbours and an inner cell checks
                    // eight.
                    if (line == y && column == x)
                    {

                    }
                    else if (line >= 0 && line < lineLength && column >= 0 && column < columnLength)
                    {
                        if (mineArray[line, column] == 9)
                            counter++;
                    }
                }
            }
            //Zahl an anderer Stelle anzeigen:
            return counter;
        }


    }
}
