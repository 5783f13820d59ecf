/*
 * Runs one game in the console. The start menu fixes the board size and mine count, a Mine is
 * built from them, and a loop redraws the board and carries out typed commands until the static
 * GameOver is set. Finally the last board is shown and the player restarts or exits.
 */
using System;
using System.Diagnostics;

namespace Minesweeper
{
    class MineSweeperMain
    {
        static void Main(string[] args)
        {
            UserInterface.PrintStartMenu();
            string input = Console.ReadLine();
            UserInterface.UserInputStart(input);
            Mine FirstField = new Mine(Mine.demensions, Mine.bombs);
            // printMatrix runs first each turn because it is what detects a win. The check after
            // it stops the loop before another command is asked for.
            while (!Mine.GameOver)
            {
                Console.Clear();
                FirstField.printMatrix();
                if (Mine.GameOver)
                {
                    break;
                }
                Console.WriteLine("Please enter a comand: open or mark!");
                Console.Write("Comand:");
                string comand = Console.ReadLine();
                int comandResult = UserInterface.ReciveComand(comand);
                // 1 opens, 0 flags or unflags, and 2 shows the raw grid until Enter is pressed.
                // ReciveComand has already stored the coordinates.
                if (comandResult == 1)
                {
                    FirstField.Open(UserInterface.ActionXcordinates, UserInterface.ActionYcordinates);
                }
                else if (comandResult == 0)
                {
                    FirstField.Mark(UserInterface.ActionXcordinates, UserInterface.ActionYcordinates);
                }
                else if (comandResult == 2)
                {
                    FirstField.printMatrixAdmin();
                    Console.ReadLine();
                }
            }
            Console.Clear();
            FirstField.printMatrix();
           //restart or exit
            Console.WriteLine("0 - restart");
            Console.WriteLine("1 - exit");
            var choose = Console.ReadLine();
            while(!choose.Equals("1") && !choose.Equals("0"))
            {
                Console.WriteLine("Invalid input!");
                choose = Console.ReadLine();
            }
            if (choose.Equals("1"))
            {
                Environment.Exit(0);
            }
            else
            {
                // A restart starts a fresh process so the static game state begins anew. It relies
                // on the executable Minesweeper.exe in the program's own folder.
                Process.Start(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Minesweeper.exe"));
                Environment.Exit(0);
            }
        }
    }
}
