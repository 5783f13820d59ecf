using System;

namespace CST227_Milestone1
{
    /// <summary>
    /// Anything that can run its own game loop through playGame.
    /// </summary>
    public interface IPlayable
    {
        void playGame();
    }
    //Subclass of GameBoard
    class MinesweeperGame : GameBoard, IPlayable
    {
        /// <summary>
        /// Counts mines plus visited safe cells; the game is won when it reaches BoardSize squared.
        /// </summary>
        int cellsVisited = 0;
        //Constructor that calls the super class's constructor
        public MinesweeperGame(int boardSize) : base(boardSize)
        {
            // The base constructor sets only the private size field, so the property is set here
            // for the display and play loops that read it.
            this.BoardSize = boardSize;
        }

        /// <summary>
        /// Player view: unvisited cells show '?', visited cells show a tilde for zero or their
        /// neighbour count.
        /// </summary>
        public override void displayGameBoard()
        {
            Console.Clear();
            //A line counter to help us with displaying headers and proper alignments
            int header = 0;

            Console.BackgroundColor = ConsoleColor.Black;
            Console.ForegroundColor = ConsoleColor.Red;
            Console.Write("");
            for (int i = 0; i < BoardSize; i++)
            {
                // Two-digit column numbers lose one leading space so every header slot stays six
                // characters wide.
                if (i < 9) //Building header
                {
                    Console.Write("   " + (i + 1) + "  ");
                }
                else //building header
                {
                    Console.Write("  " + (i + 1) + "  "); //Ensuring alignment with the rest of the board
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
            GameCell[,] iterateGameCells = getGameBoard();
            int forEachDimension = iterateGameCells.GetUpperBound(0);
            int forEachColumn = iterateGameCells.GetUpperBound(1);
            for (int i = iterateGameCells.GetLowerBound(0); i <= forEachDimension; i++) /* In this statement, we're initializing the iterator,
                                          * setting the ceiling for repititions, and incrementing the iterator */
            {
                for (int j = iterateGameCells.GetLowerBound(1); j <= forEachColumn; j++)
                {
                    GameCell aGameCell = iterateGameCells[i, j];
                    //Controlling print out to show visited cells with a number, a tilde, or a question mark for unvisited cells
                    if (aGameCell.Visited)
                    {
                        if (aGameCell.LiveNeighbors == 0)
                        {
                            Console.Write("|  ");
                            // Colour is switched only for the cell value and then restored to red,
                            // so borders keep the board colour.
                            Console.ForegroundColor = ConsoleColor.Green;
                            Console.Write("~  ");
                            Console.ForegroundColor = ConsoleColor.Red;
                        }
                        else
                        {
                            Console.Write("|  ");
                            Console.ForegroundColor = ConsoleColor.Green;
                            Console.Write(aGameCell.LiveNeighbors + "  ");
                            Console.ForegroundColor = ConsoleColor.Red;
                        }
                    }
                    else
                    {
                        Console.Write("|  ?  ");
                    }
                    header++;
                    //Printing out spacing and closing lines for completed 2D array
                    if (header % BoardSize == 0)
                    {
                        Console.WriteLine("|     " + rowNumber); //Printing out a number on the right to identify which 'row' you're on, i.e. like a game board
                        rowNumber += 1;
                        for (int index = 0; index < BoardSize; index++)
                        {
                            Console.Write("|_____");
                        }
                        // Only rows above the last get the extra spacer line; the last row ends
                        // directly on its bottom border.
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

        /// <summary>
        /// Runs until a mine is hit or every safe cell is uncovered; playing again on the same
        /// object would add the mines to cellsVisited a second time.
        /// </summary>
        public void playGame()
        {
            //A boolean flag that ends the loop below once a mine has been hit
            bool userPlaying = false;

            //Live cells are counted up front so the game is won once every other cell has been visited
            GameCell[,] iterateCountCells = getGameBoard();
            int iterateCountDimension = iterateCountCells.GetUpperBound(0);
            int iterateCountColumn = iterateCountCells.GetUpperBound(1);
            // Mines are counted into cellsVisited up front, so a board of n*n cells is won once
            // the safe cells make up the rest; a board that is all mines is won before any input.
            for (int i = iterateCountCells.GetLowerBound(0); i <= iterateCountDimension; i++)
            {
                for (int j = iterateCountCells.GetLowerBound(1); j <= iterateCountColumn; j++)
                {
                    GameCell aGameCell = iterateCountCells[i, j];
                    if (aGameCell.Live)
                        cellsVisited++;
                }
            }

            while (!userPlaying)
            {
                // Checked before each prompt, so the win shows right after the move that uncovered
                // the last safe cell.
                if (cellsVisited == BoardSize * BoardSize)
                {
                    // Calls the base display so the full board, mines included, is shown at the
                    // end.
                    base.displayGameBoard();
                    Console.WriteLine("YOU WIN!");
                    return;
                }
                // int.Parse throws on empty, non-numeric or overflowing input; the catch below
                // reports it and the loop asks again.
                try
                {
                    Console.WriteLine("Enter a row number between 1 and " + BoardSize);
                    // Input is 1-based; subtracting 1 maps it onto the 0-based array, so 0 becomes
                    // -1 and fails the bounds test below.
                    int iterateRow = int.Parse(Console.ReadLine()) - 1;
                    Console.WriteLine("Enter a column number between 1 and " + BoardSize);
                    int iterateColumn = int.Parse(Console.ReadLine()) - 1;

                    //Returns the game board in order to update it after evaluation during iteratios
                    GameCell[,] userSelectedCells = getGameBoard();

                    //Determines if there's an out of bounds error
                    if (iterateRow >= 0 && iterateRow < BoardSize && iterateColumn >= 0 && iterateColumn < BoardSize)
                    {
                        //Detect mines
                        if (userSelectedCells[iterateRow, iterateColumn].Live)
                        {
                            base.displayGameBoard();
                            Console.WriteLine("GAME OVER");
                            userPlaying = true;
                        }
                        else
                        {
                            //Checks to make sure there's no silliness with a repeated entry, e.g. trying to put in the same coordinates twice
                            if (userSelectedCells[iterateRow, iterateColumn].Visited)
                            {
                                // A repeated cell is not counted again, which keeps cellsVisited
                                // from passing the win total.
                                Console.WriteLine("This cell has already been visited");
                            }
                            else
                            {
                                //Basically, flags the user coordinates as visited
                                userSelectedCells[iterateRow, iterateColumn].Visited = true;
                                // Check neighbors function will check passed user coordinates to see if any other connected spaces are likewise visited
                                checkNeighbors(iterateRow, iterateColumn);
                                // The chosen cell is counted here; checkNeighbors counts only the
                                // cells it opens itself.
                                cellsVisited++;
                                displayGameBoard();
                            }
                        }
                    }
                    else
                    {
                        Console.WriteLine("You entered an out of bounds coordinate.");
                    }
                }
                catch (ArgumentNullException)
                {
                    // The input has ended, so there is nothing left to ask.
                    return;
                }
                catch
                {
                    Console.WriteLine("You can only enter whole numbers between 1 and " + BoardSize);
                }
            }
        }

        //Interesting little method to 'reveal' surrounding cells that should be free from a mine
        public void checkNeighbors(int thisRow, int thisColumn)
        {
            int iterateRow, iterateColumn;
            GameCell[,] userSelectedCells = getGameBoard();

            //Checks to see if selected cell has a zero value
            if (userSelectedCells[thisRow, thisColumn].LiveNeighbors == 0)
            {
                /*In each if setup below, we're making sure that:
                 * 1. There's not an out of bounds exception
                 * 2. There's a check to see if the cell has no live mines nearby
                 * 3. Checks to see if the cell has already been visited and prevents infinite loop function call (i.e., program's dying)
                 * 4. Finally, an 'else' to mark things as visited in the opposite way there's no mine in the cell.
                 */

                if (thisRow < BoardSize - 1)
                {
                    iterateRow = thisRow + 1;
                    iterateColumn = thisColumn;
                    // Marking Visited before the recursive call stops the fill from looping
                    // between two zero cells.
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                if (thisRow > 0)
                {
                    iterateRow = thisRow - 1;
                    iterateColumn = thisColumn;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                if (thisColumn < BoardSize - 1)
                {
                    iterateRow = thisRow;
                    iterateColumn = thisColumn + 1;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                if (thisColumn > 0)
                {
                    iterateRow = thisRow;
                    iterateColumn = thisColumn - 1;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                // Diagonals are opened as well, so a zero region's whole numbered rim is
                // uncovered, corners included.
                if (thisRow < BoardSize - 1 && thisColumn < BoardSize - 1)
                {
                    iterateRow = thisRow + 1;
                    iterateColumn = thisColumn + 1;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                if (thisRow > 0 && thisColumn > 0)
                {
                    iterateRow = thisRow - 1;
                    iterateColumn = thisColumn - 1;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                // The row and column limits are tested together so both indices stay in range
                // before the array read.
                if (thisColumn < BoardSize - 1 && thisRow > 0)
                {
                    iterateRow = thisRow - 1;
                    iterateColumn = thisColumn + 1;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
                if (thisColumn > 0 && thisRow < BoardSize - 1)
                {
                    iterateRow = thisRow + 1;
                    iterateColumn = thisColumn - 1;
                    if (userSelectedCells[iterateRow, iterateColumn].LiveNeighbors == 0 && userSelectedCells[iterateRow, iterateColumn].Visited == false)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                        checkNeighbors(iterateRow, iterateColumn);
                    }
                    else if (!userSelectedCells[iterateRow, iterateColumn].Visited)
                    {
                        userSelectedCells[iterateRow, iterateColumn].Visited = true;
                        cellsVisited++;
                    }
                }
            }
        }
    }
}
