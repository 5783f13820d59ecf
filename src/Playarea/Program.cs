using System;
using System.Windows.Forms;

namespace Minesweeper
{
    static class Program
    {
        /// <summary>
        /// No argument opens the first level, one argument the level it names (1 to 3), three
        /// arguments a custom board of that many columns, rows and mines.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            if (args.Length == 3)
                Application.Run(new Playarea(Convert.ToInt32(args[0]), Convert.ToInt32(args[1]), Convert.ToInt32(args[2])));
            else
                Application.Run(new Playarea(args.Length == 1 ? Convert.ToInt32(args[0]) : 1));
        }
    }
}
