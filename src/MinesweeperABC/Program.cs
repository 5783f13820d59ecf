using System;
using System.Windows.Forms;

namespace Minesweeper
{
    static class Program
    {
        /// <summary>
        /// Starts the units, shows the menu (its Exit ends the program), then runs the game's
        /// window until it closes.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            PABCSystem.PABCSystem._CommandLineArgs = args;
            __RunMode_implementation______.__RunMode_implementation______.InitModuleEntry();
            CRT_implementation______.CRT_implementation______.InitModuleEntry();
            menu_unit.menu_unit.show_menu();
            Minesweeper.InitFile();
            Minesweeper.InitModule();
            Application.Run(GraphABC.GraphABC.Window());
        }
    }
}
