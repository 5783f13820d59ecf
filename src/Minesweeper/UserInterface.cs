/*
 * Reads and checks all console input. UserInputStart loops until a level is chosen, then writes
 * the board size and mine count into Mine's static fields, which Main passes to the Mine
 * constructor. ReciveComand asks again until a command is valid, then leaves the two numbers in
 * ActionXcordinates and ActionYcordinates and returns a code for Main to act on.
 */
using System;

namespace Minesweeper
{
    class UserInterface
    {
        /// <summary>
        /// The first typed number becomes the first grid index, the row labelled on the left; the
        /// second is the column from the header. So "open 2 5" opens row 2, column 5.
        /// </summary>
        public static int ActionXcordinates;
        public static int ActionYcordinates;
        private static int Demensions;
        private static int Bombs;

        public static void PrintStartMenu()
        {
            
            Console.WriteLine("Choose a level:");
            Console.WriteLine("1-Easy");
            Console.WriteLine("2-Medium");
            Console.WriteLine("3-Hard");
            Console.WriteLine("4-Customize the field and the number of mines");
        }
        public static void UserInputStart(string input)
        {
            while (!input.Equals("1") && !input.Equals("2") && !input.Equals("3") && !input.Equals("4") )
            {
                Console.WriteLine("Invalid Input!");
                input = Console.ReadLine();
            }
            // Presets: 7×7 with 5 mines, 10×10 with 14, and 15×15 with 30.
            if(input.Equals("1"))
            {
                Mine.bombs = 5;
                Mine.demensions = 7;
        }
            if (input.Equals("2"))
            {
                Mine.bombs = 14;
                Mine.demensions = 10;
            }
            if (input.Equals("3"))
            {
                Mine.bombs = 30;
                Mine.demensions = 15;
            }
            if(input.Equals("4"))
            {
                Console.Clear();
                Console.WriteLine("Please enter the demensions of the Mine: ");
                string demension = Console.ReadLine();
                int demensionConverted = 0;
                bool TryParsed=false;              
                // Loops until the text is an integer of at least 1. A value that parses but is
                // below 1 is rejected by resetting TryParsed. Sizes above 18 are accepted with
                // only a warning.
                while(!TryParsed)
                {                              
                    TryParsed= int.TryParse(demension, out demensionConverted);
                    if (!TryParsed)
                    {
                        Console.WriteLine("Invalid input!");
                        demension = Console.ReadLine();
                    }                   
                    else
                    {
                        if(int.Parse(demension)<1)
                        {
                            Console.WriteLine("Please enter valid demensions!");
                            demension = Console.ReadLine();
                            TryParsed = false;
                        }
                        else
                        {
                            demensionConverted = Int32.Parse(demension);
                        }                       
                    }
                }
                if(demensionConverted>18)
                {
                    Console.WriteLine("Warning! The demensions may be to big for the console!");
                }
                Console.WriteLine("Please enter the number of mines: ");
                string numberOfMines = Console.ReadLine();
                int minesConverted = 0;
                bool isCorrectFormat = false;
                while (!isCorrectFormat)
                {
                    isCorrectFormat = int.TryParse(numberOfMines, out minesConverted);
                    if (!isCorrectFormat || (minesConverted < 1))
                    {
                        Console.WriteLine("Invalid input!");
                        numberOfMines = Console.ReadLine();
                        isCorrectFormat = false;
                    }
                }
                // Mines may not exceed the cell count, or mine placement could not find a free
                // cell; equality is allowed, e.g. 4 mines on a 2×2 board. The inner loop reads
                // until it gets a number of at least 1, and the outer loop rechecks the limit.
                while (minesConverted>(demensionConverted*demensionConverted))
                {
                    Console.WriteLine("Warning! The Mines cannot be more that the fields!");
                    isCorrectFormat = false;
                    while (!isCorrectFormat)
                    {
                        numberOfMines = Console.ReadLine();
                        isCorrectFormat = int.TryParse(numberOfMines, out minesConverted) && minesConverted >= 1;
                    }
                }
                Mine.bombs = minesConverted;
                Mine.demensions = demensionConverted;
            }          
        }
       
        public static int ReciveComand(string input)
        {
            string[] comandArgs;
            // This exact text returns 2 for the admin view without any coordinate checks.
            if(input== "agdadmin")
            {
                return 2;
            }
            comandArgs = input.Split(' ');
            // Input is split on single spaces and must give exactly three parts: open or mark,
            // then two integers. The loop repeats until all three checks pass, so the Convert
            // calls below cannot fail.
            while(!CheckInputLengt(comandArgs)|| !CheckIfComandCorrect(comandArgs)|| !CheckIfNumbersCorrect(comandArgs))
            {
                Console.WriteLine("Invalid Input");
                input = Console.ReadLine();
                comandArgs = input.Split(' ');
            }
            ActionXcordinates = Convert.ToInt32(comandArgs[1]);
            ActionYcordinates = Convert.ToInt32(comandArgs[2]);
            if (comandArgs[0].Equals("open"))
            {
                return 1;
            }
            else
            {
                return 0;
            }
        }
        private static bool CheckInputLengt(string[] input)
        {
            if (input.Length != 3)
            {
                return false;
            }
            else
            {
                return true;
            }
        }
        /// <summary>
        /// Both numbers must parse and lie between 0 and demensions-1. If either fails to parse,
        /// the negated left side is already true and short-circuits, so the Convert call on the
        /// right never sees non-numeric text.
        /// </summary>
        private static bool CheckIfNumbersCorrect(string[] comandArgs)
        {

            int ColCord;
            int RowCord;
            if (comandArgs.Length == 3)
            {
                if (!(int.TryParse(comandArgs[1], out ColCord) &&
                int.TryParse(comandArgs[2], out RowCord) 
                && Convert.ToInt32(comandArgs[1])<Mine.demensions && Convert.ToInt32(comandArgs[1])>=0) 
                || (Convert.ToInt32(comandArgs[2])<0 || Convert.ToInt32(comandArgs[2]) >= Mine.demensions))
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            else
            {
                return false;
            }
        }

        private static bool CheckIfComandCorrect(string[] comandArgs)
        {
            if (!comandArgs[0].Equals("open") && !comandArgs[0].Equals("mark"))
            {
                return false;
            }
            else
            {
                return true;
            }
        }
    }
}
