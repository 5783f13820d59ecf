using System;

//Abstract class
namespace CST227_Milestone1
{
    /// <summary>
    /// Base for a square board of GameCell objects; derived classes supply the game loop and may
    /// replace the display.
    /// </summary>
    abstract class GameBoard
    {
        /// <summary>
        /// Only this field sizes the array and drives the loops below; the BoardSize property is
        /// separate and stays 0 unless a derived class sets it.
        /// </summary>
        int boardSize;
        GameCell[,] gameBoard;
        Random random = new Random();

        public int BoardSize { get; set; }

        //Constructor
        public GameBoard(int boardSize)
        {
            // Sets the field only, not the BoardSize property, so the virtual display's header
            // loops see 0 until a subclass assigns BoardSize.
            this.boardSize = boardSize;
        }

        //Initializes 2D array of type GameCell with boardSize dimensions
        public void initializeGameBoard()
        {
            // Every cell gets a GameCell here, so this must run before activateRandomCells or
            // setLiveNeighbors, which read cells without null checks.
            gameBoard = new GameCell[boardSize, boardSize];
            for (int i = 0; i < boardSize; i++)
            {
                int j = 0;
                while (j < boardSize)
                {
                    gameBoard[i, j] = new GameCell { Row = i, Column = j };
                    j++;
                }
            }
        }

        //Activates cells in the 2D array gameBoard at random
        public void activateRandomCells()
        {
            /*Iterates through each row and column of the 'virtual' 2D array
            * from its lower bound up to and including its upper bound*/
            GameCell[,] assignGameCells = this.gameBoard;
            // Upper bounds are inclusive, which is why the loops below use <= rather than <.
            int forEachDimension = assignGameCells.GetUpperBound(0);
            int forEachColumn = assignGameCells.GetUpperBound(1);
            for (int forEachRow = assignGameCells.GetLowerBound(0); forEachRow <= forEachDimension; forEachRow++) /* In this statement, we're initializing the iterator,
                                          * setting the ceiling for repititions, and incrementing the iterator */
            {
                for (int forArrayLength = assignGameCells.GetLowerBound(1); forArrayLength <= forEachColumn; forArrayLength++)
                {
                    GameCell aGameCell = assignGameCells[forEachRow, forArrayLength];
                    // Next(n) returns 0 to n-1, so each cell is tested on its own and the mine
                    // count varies from game to game.
                    int randomizer = random.Next(boardSize * boardSize);

                    // A cell is a mine when the draw is at most n*n/5.5; with a 10 board that is
                    // draws 0 to 18 of 100, about 19 percent of cells, and including 0 means even
                    // a 1x1 board has a 1 in 1 chance.
                    if (randomizer <= boardSize * boardSize / 5.5)
                    {
                        aGameCell.Live = true;
                    }
                }
            }
        }
        //Used to tell the game what the game board looks/feels like
        public GameCell[,] getGameBoard()
        {
            // Returns the live array itself, so callers that set Visited change this board's
            // state.
            return gameBoard;
        }

        //Counts neighboring live cells in the 2D array gameBoard for non-live cells
        public void setLiveNeighbors()
        {
            // Must run after activateRandomCells; counts taken earlier would not see the mines.
            for (int i = 0; i < boardSize; i++)
            {
                int j = 0;
                while (j < boardSize)
                {
                    int countLiveNeighbors = 0;

                    //Determine if the current cell of the dual for loop is live
                    if (gameBoard[i, j].Live)
                    {
                        // Nine is out of reach for a real count, since a cell has at most eight
                        // neighbours.
                        gameBoard[i, j].LiveNeighbors = 9; //A live cell is marked with 9, above any possible neighbor count
                    }
                    else
                    {
                        //Check to see if the grid space above this cell is a live cell
                        if (i != 0 && gameBoard[i - 1, j].Live)
                        {
                            countLiveNeighbors++;
                        }
                        // Each edge test guards the index before the array read; && short-circuits
                        // so no out-of-range access occurs on border cells.
                        if (i != boardSize - 1 && gameBoard[i + 1, j].Live) //grid space below
                        {
                            countLiveNeighbors++;
                        }
                        if (j != 0 && gameBoard[i, j - 1].Live) //grid space to the left
                        {
                            countLiveNeighbors++;
                        }
                        if (j != boardSize - 1 && gameBoard[i, j + 1].Live) //grid space to the right
                        {
                            countLiveNeighbors++;
                        }
                        if (i != 0 && j != 0 && gameBoard[i - 1, j - 1].Live) //grid space diagonal up and to the left
                        {
                            countLiveNeighbors++;
                        }
                        if (i != boardSize - 1 && j != boardSize - 1 && gameBoard[i + 1, j + 1].Live) //grid space diagonal down and to the right
                        {
                            countLiveNeighbors++;
                        }
                        if (j != 0 && i != boardSize - 1 && gameBoard[i + 1, j - 1].Live) //grid space diagonal down and to the left
                        {
                            countLiveNeighbors++;
                        }
                        if (j != boardSize - 1 && i != 0 && gameBoard[i - 1, j + 1].Live) //grid space diagonal up and to the right
                        {
                            countLiveNeighbors++;
                        }
                        gameBoard[i, j].LiveNeighbors = countLiveNeighbors;
                    }
                    j++;
                }
            }
        }

        //A virtual method that can be extended by derived classes
        public virtual void displayGameBoard()
        {
            Console.Clear();
            int header = 0;

            Console.BackgroundColor = ConsoleColor.Black;
            Console.ForegroundColor = ConsoleColor.Red;
            Console.Write("");
            // Header loops use the BoardSize property while the cell loop uses the boardSize
            // field, so both must match for the grid to line up.
            for (int i = 0; i < BoardSize; i++)
            {
                // Numbers up to 9 are one digit after the +1, so they get an extra leading space
                // to keep each column six characters wide.
                if (i < 9)
                {
                    Console.Write("   " + (i + 1) + "  ");
                }
                else
                {
                    Console.Write("  " + (i + 1) + "  ");
                }
            }
            Console.WriteLine(" ");

            for (int i = 0; i < BoardSize; i++)
            {
                Console.Write(" _____");
            }
            Console.WriteLine(" ");

            for (int i = 0; i < BoardSize; i++)
            {
                Console.Write("|     ");
            }
            Console.WriteLine("| ");

            int rowNumber = 1;

            /*Iterates through each row and column of the 'virtual' 2D array
            * from its lower bound up to and including its upper bound*/
            GameCell[,] iterateGameCells = this.gameBoard;
            int forEachDimension = iterateGameCells.GetUpperBound(0);
            int forEachColumn = iterateGameCells.GetUpperBound(1);
            for (int i = iterateGameCells.GetLowerBound(0); i <= forEachDimension; i++) /* In this statement, we're initializing the iterator,
                                          * setting the ceiling for repititions, and incrementing the iterator */
            {
                for (int j = iterateGameCells.GetLowerBound(1); j <= forEachColumn; j++)
                {
                    GameCell aGameCell = iterateGameCells[i, j];
                    // Shows every mine and every count, so this view is only suited to the end of
                    // a game.
                    if (aGameCell.Live)
                    {
                        Console.Write("|  *  ");
                    }
                    else
                    {
                        Console.Write("|  " + aGameCell.LiveNeighbors + "  ");
                    }
                    header++;
                    // Every boardSize cells completes a row, which is when the row number and the
                    // closing borders are written.
                    if (header % boardSize == 0)
                    {
                        Console.WriteLine("|     " + rowNumber);
                        rowNumber += 1;
                        for (int index = 0; index < BoardSize; index++)
                        {
                            Console.Write("|_____");
                        }
                        // The spacer line is skipped after the last row so the board ends on its
                        // bottom border.
                        if (aGameCell.Row < BoardSize - 1)
                        {
                            Console.WriteLine("|");
                            for (int index = 0; index < BoardSize; index++)
                            {
                                Console.Write("|     ");
                            }
                        }
                        Console.WriteLine("| ");
                        if (aGameCell.Row == BoardSize - 1)
                        {
                            Console.WriteLine();
                        }
                    }
                }
            }
            Console.BackgroundColor = ConsoleColor.Black;
            Console.ForegroundColor = ConsoleColor.Cyan;
        }
    }
}
