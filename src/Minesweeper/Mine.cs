/*
 * Keeps a square minesweeper board as one int grid whose values encode each cell's state, and
 * places, opens, flags and draws cells on it. The constructor stores the size and mine count, then
 * setField scatters the mines and builds the neighbour counts. Open and Mark change cells in
 * place. printMatrix redraws the board and decides the outcome, setting the static GameOver and
 * killed flags that the main loop reads. The start menu fills the static demensions and bombs
 * before a Mine is built, and the same values bound the coordinates a player may type.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Minesweeper
{
    class Mine
    {
        /// <summary>
        /// Shared with the main loop, which stops when this is set: Open sets it when a mine is
        /// opened, and printMatrix sets it on a win.
        /// </summary>
        public static bool GameOver = false;
        /// <summary>
        /// Set only by printMatrix when it draws an opened mine, so the loss message appears on the
        /// redraw that follows the fatal open.
        /// </summary>
        public static bool killed = false;
        

        
        private int WidthandHeight;
        private int Mines;
        /// <summary>
        /// Cell encoding: 0–8 is a closed safe cell holding its neighbouring-mine count and 9 a
        /// closed mine. Opening adds 10, so 10 is an opened blank and 99 an opened mine. A flag
        /// subtracts 10, so a flagged mine is -1 and a flagged safe cell is -10 to -2. The first
        /// index is the row.
        /// </summary>
        private int[,] Feild;
        public static int demensions;
        public static int bombs;
        public Mine(int demension, int mines)
        {
            // Size and count must be stored before setField, which reads both through the getters.
            this.setDimensions(demension);
            this.setMines(mines);
            this.setField();
        }
        public void setDimensions(int demension)
        {
            this.WidthandHeight = demension;
        }
        public void setMines(int mines)
        {
            this.Mines = mines;
        }
        public int getDimensions()
        {
            return this.WidthandHeight;
        }
        public int getMines()
        {
            return this.Mines;
        }
        private void setField()
        {
            // A new int array is all zeros, so every cell starts as a closed safe cell with no
            // neighbouring mines.
            this.Feild = new int[this.getDimensions(), this.getDimensions()];
            Random random = new Random();
            int MinesCount=1;
            while (MinesCount<= this.getMines())
            {
                int x = random.Next(0, this.getDimensions());
                int y = random.Next(0, this.getDimensions());
                // Draws a new position until it lands on a cell without a mine. This ends only
                // while free cells remain, which the start menu ensures by keeping mines at most
                // the cell count.
                while (this.Feild[x,y]==9)
                {
                    x = random.Next(0, this.getDimensions());
                    y = random.Next(0, this.getDimensions());
                }
                this.Feild[x,y] =9;
                // Each in-board neighbour that is not itself a mine gains one. A count reaches at
                // most 8, so it never collides with the mine value 9. For example, a mine at (0,0)
                // on a 7×7 board raises only (0,1), (1,0) and (1,1). The board is square, so
                // mixing GetLength(0) and GetLength(1) gives the same bound.
                if(y>0)
                {
                    if (Feild[x, y-1] != 9)
                    {
                        Feild[x, y-1]++;
                    }
                }
                if (y < Feild.GetLength(0) - 1)
                {
                    if (Feild[x, y+1] != 9)
                    {
                        Feild[x, y+1]++;
                    }
                }
                if (x > 0)
                {
                    if (Feild[x-1, y] != 9)
                    {
                        Feild[x-1, y]++;
                    }
                }
                if (x < Feild.GetLength(1) - 1)
                {
                    if (Feild[x+1, y] != 9)
                    {
                        Feild[x+1, y]++;
                    }
                }
                if (y > 0 && x>0)
                {
                    if (Feild[x-1, y -1] != 9)
                    {
                        Feild[x-1, y -1]++;
                    }
                }
                if (x >0 && y < Feild.GetLength(1) - 1)
                {
                    if (Feild[x-1, y +1] != 9)
                    {
                        Feild[x-1, y +1] ++;
                    }
                }
                if (x < Feild.GetLength(1) - 1 && y < Feild.GetLength(1) - 1)
                {
                    if (Feild[x+1, y +1] != 9)
                    {
                        Feild[x+1, y +1]++;
                    }
                }
                if (x < Feild.GetLength(1) - 1 && y > 0)
                {
                    if (Feild[x+1, y-1] != 9)
                    {
                        Feild[x+1, y-1]++;
                    }
                }
                MinesCount++;
            }
        }
        /// <summary>
        /// Prints the raw stored values, mines and flags included, for the admin command.
        /// </summary>
        public void printMatrixAdmin()
        {
            Console.BackgroundColor = ConsoleColor.DarkGray;
            Console.Write("  ");
            for (int i = 0; i < this.Feild.GetLength(0); i++)
            {
                Console.Write(i + "   ");
            }
            Console.WriteLine();
            Console.ResetColor();
            for (int i = 0; i < Feild.GetLength(0); i++)
            {
                Console.BackgroundColor = ConsoleColor.DarkGray;
                Console.Write(i + " ");
                Console.ResetColor();
                for (int j = 0; j < Feild.GetLength(1); j++)
                {
                    Console.Write(Feild[i, j]+" | ");
                }
                Console.WriteLine();
            }
        }
        /// <summary>
        /// Draws the player's view: blanks and numbers for opened cells, # for closed, X for flags
        /// and @ for an opened mine. The same pass tallies the win condition and sets GameOver or
        /// killed, so the outcome is only decided on a redraw.
        /// </summary>
        public void printMatrix()
        {
            // CountOpen counts unflagged closed mines, flags on safe cells and any opened mine. A
            // win needs it to be zero, so every mine and nothing else must be flagged and no mine
            // opened. Opening all safe cells alone does not win.
            int CountOpen=0 ;
            Console.BackgroundColor = ConsoleColor.DarkGray;
            Console.Write("   ");
            for (int i = 0; i < this.Feild.GetLength(0); i++)
            {
                // Indices below 10 get an extra space so that two-digit numbers stay aligned with
                // the cells.
                if(i<10)
                    Console.Write(i + "   ");
                else
                    Console.Write(i + "  ");
            }
            Console.WriteLine();
            Console.ResetColor();
            for (int i = 0; i < Feild.GetLength(0); i++)
            {
                Console.BackgroundColor = ConsoleColor.DarkGray;
                if (i < 10)
                    Console.Write(i + "  ");
                else
                    Console.Write(i + " ");
                Console.ResetColor();
                for (int j = 0; j < Feild.GetLength(1); j++)
                {
                    if (Feild[i, j] >= 10)//opened
                    {
                        
                        if (Feild[i,j]==10)
                        {
                            Console.Write("  | ");
                        }
                        else
                        {
                            if((Feild[i,j]>10) && (Feild[i,j]<20))
                            {
                                // Removing the open offset recovers the count, e.g. 13 draws as 3.
                                int temp = Feild[i, j]-10;
                                Console.Write("{0} | ", temp);
                            }
                        }
                        if (Feild[i, j] == 99)
                        {
                            Console.Write("@ | ");
                            killed = true;
                            CountOpen++; 
                        }
                    } else//close
                    {
                        if (Feild[i, j] < 0)
                        {
                            Console.Write("X | ");//flag
                            // -1 is a flagged mine, the only flag that counts as correct.
                            if (Feild[i, j] != -1)
                                CountOpen++;//flag on a safe cell
                        }
                        else
                        {
                            if(Feild[i, j]==9 || Feild[i, j] == 99 || Feild[i, j] == 89)
                                CountOpen++;//if there is mine
                            if (Feild[i, j] == 89)
                            {
                                Console.Write("@ | ");
                            }
                            else
                            {
                                Console.Write("# | ");
                            }

                        }
                    }
                }
                Console.WriteLine();
            }
            if (CountOpen==0)
            {
                GameOver = true;
                Console.WriteLine("Congratulations!You have won the game!");
            }
            else
            {
               if(killed)
                Console.WriteLine("Sorry, you lose");
            }
        }
        /// <summary>
        /// A closed 0 floods outward, other closed safe cells open alone, and a closed mine becomes
        /// 99 and ends the game. A flagged cell is below 9, so opening it adds 10 and only removes
        /// the flag: a flagged mine goes from -1 back to 9. Opened cells are left unchanged.
        /// </summary>
        public void Open(int x, int y)
        {
            if (this.Feild[x, y] == 0)//open
            {
                List<int> BoxesToBeOpen = new List<int>();
                // Coordinates travel packed as x*1000+y. For example, (3,12) becomes 3012 and
                // decodes as 3012/1000 = 3 and 3012-3000 = 12. This works only while y stays below
                // 1000.
                int temp = x * 1000 + y;
                BoxesToBeOpen.Add(temp);
                Console.WriteLine(temp);
                // The list grows during this loop, so it acts as a breadth-first queue: each
                // listed cell still holding 0 adds its neighbours, which may expand in turn.
                // Nothing is opened yet, so the 0 test sees closed values. A flagged blank is -10,
                // which stops the spread.
                for (int i = 0; i < BoxesToBeOpen.Count; i++)
                {
                    int xTemp = BoxesToBeOpen[i] / 1000;
                    int yTemp = BoxesToBeOpen[i] - (xTemp * 1000);
                    if (Feild[xTemp, yTemp] == 0)
                    {                    
                        OpenOthers(xTemp, yTemp, BoxesToBeOpen);
                    }
                }

                // Opens each collected cell that is still closed and unflagged. Only neighbours of
                // a 0 are collected, so no mine is opened here.
                for (int i = 0; i < BoxesToBeOpen.Count; i++)
                {
                    int xTemp = BoxesToBeOpen[i] / 1000;
                    int yTemp = BoxesToBeOpen[i] - (xTemp * 1000);
                    if (Feild[xTemp, yTemp] < 10)
                    {
                        if (Feild[xTemp, yTemp] > -1)
                        {
                            Feild[xTemp, yTemp] += 10;
                        }
                    }
                }

            }
            else
            {
                if (Feild[x, y] < 9)
                {
                    Feild[x, y] += 10;
                }
                else
                {
                    if (Feild[x, y] == 9)
                    {
                        Console.WriteLine("Game over! You lost the game!");
                        Feild[x, y] = 99;
                        GameOver = true;
                    }
                }

            }
        }
        public void Mark(int x, int y)
        {
            // Subtracting 10 pushes a closed cell (0–9) below zero, which is how a flag is stored;
            // marking a flag again adds the 10 back. Opened cells cannot be flagged.
            if (Feild[x, y] <= 9)
            {
                Feild[x, y] += Feild[x, y] < 0 ? 10 : -10;
            }

        }

        /// <summary>
        /// Appends the in-board neighbours of (x,y) in packed form. The Contains checks list each
        /// cell once, which is what lets the flood in Open terminate.
        /// </summary>
        private void OpenOthers(int x,int y, List<int> BoxesToBeOpen)
        {
            if (y > 0)
            {
                if(!BoxesToBeOpen.Contains((x * 1000) + y - 1))
                {
                    BoxesToBeOpen.Add((x * 1000) + y - 1);
                }
            }
            if (y < Feild.GetLength(0) - 1)
            {
                if (!BoxesToBeOpen.Contains((x * 1000) + y + 1))
                {
                    BoxesToBeOpen.Add((x * 1000) + y + 1);
                }
            }
            if (x > 0)
            {
                if (!BoxesToBeOpen.Contains((x -1)* 1000 + y))
                {
                    BoxesToBeOpen.Add((x -1)* 1000 + y);
                }
            }
            if (x < Feild.GetLength(1) - 1)
            {
                if (!BoxesToBeOpen.Contains((x + 1) * 1000 + y))
                {
                    BoxesToBeOpen.Add((x + 1) * 1000 + y);
                }
            }
            if (y > 0 && x > 0)
            {
                if (!BoxesToBeOpen.Contains((x - 1) * 1000 + (y - 1)))
                {
                    BoxesToBeOpen.Add((x - 1) * 1000 + (y - 1));
                }
            }
            if (x > 0 && y < Feild.GetLength(1) - 1)
            {
                if (!BoxesToBeOpen.Contains((x - 1) * 1000 + (y + 1)))
                {
                    BoxesToBeOpen.Add((x - 1) * 1000 + (y + 1));
                }
            }
            if (x < Feild.GetLength(1) - 1 && y < Feild.GetLength(1) - 1)
            {
                if (!BoxesToBeOpen.Contains((x + 1) * 1000 + (y + 1)))
                {
                    BoxesToBeOpen.Add((x + 1) * 1000 + (y + 1));
                }
            }
            if (x < Feild.GetLength(1) - 1 && y > 0)
            {
                if (!BoxesToBeOpen.Contains((x + 1) * 1000 + (y - 1)))
                {
                    BoxesToBeOpen.Add((x + 1) * 1000 + (y - 1));
                }
            }
        }
    }
}
