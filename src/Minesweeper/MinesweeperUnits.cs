/*
 * Runs a console menu for a minesweeper program, along with the console and start-up helpers it
 * calls, one-based array wrappers and a screen-position pair with value equality. show_menu treats
 * the menu as pages driven by four static fields that every menu method shares: menu_page names
 * the page to draw, is_page_switched ends the current page's loop, game ends the whole menu, and
 * cursor_position holds the highlighted row. Each page clears the screen, draws itself through
 * PrintAt and the CRT wrappers, then reads keys until a handler sets is_page_switched. CRT.ReadKey
 * keeps a one-character buffer in nextkey, so a key with no character arrives over two reads. The
 * __InitModule methods run at module start: one strips a run-mode marker from the arguments and
 * installs a crash handler, and the other sizes a blank line or halts when a redirect-I/O type is
 * present.
 */
using System;
using System.Reflection;

namespace minesweeper
{
    /// <summary>
    /// Screen position as an x/y pair; two records are equal only when both x and y match, e.g.
    /// (3,5) == (3,5) but (3,5) != (5,3).
    /// </summary>
    public struct cursor_rec
    {
        public int x;
        public int y;

        public void InitializeFields()
        {
        }

        public void Clear()
        {
        }

        /// <summary>
        /// Returns false at the first coordinate that differs, checking x before y.
        /// </summary>
        public static bool operator ==(cursor_rec a, cursor_rec b) 
{
            if (a.x != b.x) return false;
            if (a.y != b.y) return false;
            return true;
        }
        /// <summary>
        /// Exact negation of ==: true as soon as either x or y differs.
        /// </summary>
        public static bool operator !=(cursor_rec a, cursor_rec b) 
{
            if (a.x != b.x) return true;
            if (a.y != b.y) return true;
            return false;
        }
    }
}
namespace PABCExtensions
{
    [PABCExtensions.ExtensionsMarkerAttribute]
    public partial class PABCExtensions { }
}
namespace PABCExtensions_implementation______
{
    [PABCExtensions_implementation______.ExtensionsImplMarkerAttribute]
    public partial class PABCExtensions_implementation______
    {

        #region InitModuleSection
        public static void Initialize() { }
        #endregion InitModuleSection
    }

}
namespace __RunMode
{
    [__RunMode.RunModeMarkerAttribute]
    public partial class __RunMode { }
}
namespace __RunMode_implementation______
{
        [__RunMode_implementation______.RunModeImplMarkerAttribute]
        public partial class __RunMode_implementation______
        {

        /// <summary>
        /// Forwards to __InitModule, so calling either name runs the same start-up step.
        /// </summary>
        public static void InitModuleEntry()
        {
            __InitModule();
        }

        #region InitModuleSection
        public static void __InitModule()
        {
            // Acts only when the first argument is the "[RUNMODE]" marker and the running assembly
            // is not a DLL; otherwise the arguments stay untouched and no handler is installed.
            if (PABCSystem.PABCSystem.CommandLineArgs().Length > 0 && PABCSystem.PABCSystem.CommandLineArgs()[0] == "[RUNMODE]" && !PABCSystem.PABCSystem.ExecuteAssemlyIsDll())
            {
                // Hooked on the current AppDomain, so an exception left unhandled on any thread is
                // routed to DbgExceptionHandler.
                AppDomain.CurrentDomain.UnhandledException += DbgExceptionHandler;
                if (PABCSystem.PABCSystem.IsConsoleApplication)
                    Console.Title = PABCSystem.PABCSystem.ExtractFileName(PABCSystem.PABCSystem.GetEXEFileName());
                // Drops the marker by copying elements 1..Length-1 into an array one shorter, e.g.
                // ["[RUNMODE]", "a", "b"] becomes ["a", "b"].
                String[] newargs = new string[PABCSystem.PABCSystem._CommandLineArgs.Length - 1];
                for (int i=1; i<=PABCSystem.PABCSystem._CommandLineArgs.Length-1; i++)
                    newargs[i-1]=PABCSystem.PABCSystem._CommandLineArgs[i];
                PABCSystem.PABCSystem._CommandLineArgs=newargs;
            }
        }
        #endregion InitModuleSection
            /// <summary>
            /// Reports an exception that nothing else caught: a registered pre-termination callback
            /// sees it first if the process is ending, then a console program writes the text to
            /// standard error and halts if terminating, while any other program has the exception
            /// thrown again from inside the handler.
            /// </summary>
            public static void DbgExceptionHandler(object sender, UnhandledExceptionEventArgs args) 
            {
                Exception e = (Exception)(args.ExceptionObject);
                // The callback is optional and runs only when the runtime is terminating the
                // process and the delegate is set.
                if (args.IsTerminating && PABCSystem.PABCSystem.ExecuteBeforeProcessTerminateIn__Mode != null)
                    PABCSystem.PABCSystem.ExecuteBeforeProcessTerminateIn__Mode(e);//exception object viewer
                if (PABCSystem.PABCSystem.IsConsoleApplication)
                {
                    Console.Error.Write("Unhandled Exception: " + e.ToString());
		            if (args.IsTerminating)
                        PABCSystem.PABCSystem.Halt();
                }
                else
                    throw e;
            }

        }
}

namespace CRT
{
    [CRT.CrtMarkerAttribute]
    public partial class CRT
    {
        /// <summary>
        /// Sets the foreground colour from a code 0..15 via IntToConsoleColor; any other code
        /// throws ArgumentOutOfRangeException, and the colour stays for all later writes until
        /// changed.
        /// </summary>
        public static void TextColor(int c)
        {
            System.Console.ForegroundColor = CRT_implementation______.CRT_implementation______.IntToConsoleColor(c);
        }

        /// <summary>
        /// Takes 1-based coordinates and converts them to the 0-based Console position, so
        /// GotoXY(1, 1) puts the cursor in the top-left cell.
        /// </summary>
        public static void GotoXY(int x, int y)
        {
            // Positions outside 1..WindowWidth or 1..WindowHeight are ignored and the cursor stays
            // where it was; x equal to WindowWidth passes and becomes column WindowWidth-1.
            if (x <= Console.WindowWidth && y <= Console.WindowHeight && x > 0 && y > 0)
                Console.SetCursorPosition(x - 1, y - 1);
        }

        public static void ClrScr()
        {
            System.Console.Clear();
        }

        /// <summary>
        /// Returns one character per call; a key whose KeyChar is '\0' arrives over two calls,
        /// first '\0' and then its ConsoleKey value converted to a char, held in nextkey between
        /// them.
        /// </summary>
        public static char ReadKey()
        {
            char res;
            // A second half buffered by an earlier call is served and cleared first, so this call
            // does not read the console.
            if (CRT_implementation______.CRT_implementation______.nextkey != PABCSystem.PABCSystem.Chr(0))
            {
                res = CRT_implementation______.CRT_implementation______.nextkey;
                CRT_implementation______.CRT_implementation______.nextkey = '\0';
            }
            else
            {
                // Passing true keeps the pressed key from being echoed on screen.
                ConsoleKeyInfo k = Console.ReadKey(true);
                // Enter reads as '\r' everywhere; Mono on Linux gives its KeyChar as '\n'.
                res = k.Key == ConsoleKey.Enter ? '\r' : k.KeyChar;
                // A key with no character stores its ConsoleKey code for the next call.
                if (k.KeyChar == 0)
                    CRT_implementation______.CRT_implementation______.nextkey = Convert.ToChar(k.Key);
            }
            return res;
        }

        /// <summary>
        /// Does not block; the rules and about pages poll this before calling ReadKey.
        /// </summary>
        public static bool KeyPressed()
        {
            return Console.KeyAvailable;
        }

        public static void Delay(int ms)
        {
            PABCSystem.PABCSystem.Sleep(ms);
        }

    }
}

namespace CRT_implementation______
{
    [CRT_implementation______.CrtImplMarkerAttribute]
    public partial class CRT_implementation______
    {
        /// <summary>
        /// Buffered second half of a two-part key read; '\0' means empty, and any other value is
        /// returned by the next ReadKey before the console is read again.
        /// </summary>
        public static char nextkey;

        /// <summary>
        /// Starts empty and is replaced at start-up by spaces one shorter than the console buffer
        /// width.
        /// </summary>
        public static string BlankString = "";

        /// <summary>
        /// Maps the sixteen codes 0..15 onto ConsoleColor, dark shades at 1..6 and bright ones at
        /// 9..14; for example, 12 gives Red and 15 gives White.
        /// </summary>
        public static System.ConsoleColor IntToConsoleColor(int c)
        {
            switch (c)
            {
                case 0:
                    return System.ConsoleColor.Black;
                case 1:
                    return System.ConsoleColor.DarkBlue;
                case 2:
                    return System.ConsoleColor.DarkGreen;
                case 3:
                    return System.ConsoleColor.DarkCyan;
                case 4:
                    return System.ConsoleColor.DarkRed;
                case 5:
                    return System.ConsoleColor.DarkMagenta;
                case 6:
                    return System.ConsoleColor.DarkYellow;
                case 7:
                    return System.ConsoleColor.Gray;
                case 8:
                    return System.ConsoleColor.DarkGray;
                case 9:
                    return System.ConsoleColor.Blue;
                case 10:
                    return System.ConsoleColor.Green;
                case 11:
                    return System.ConsoleColor.Cyan;
                case 12:
                    return System.ConsoleColor.Red;
                case 13:
                    return System.ConsoleColor.Magenta;
                case 14:
                    return System.ConsoleColor.Yellow;
                case 15:
                    return System.ConsoleColor.White;
            }
            // Reached only for codes outside 0..15, e.g. -1 or 16.
            throw new System.ArgumentOutOfRangeException("c");
        }

        public static void InitModuleEntry()
        {
            __InitModule();
        }

        #region InitModuleSection
        /// <summary>
        /// Unless a redirect-I/O type is present, sets the cursor size and builds BlankString; a
        /// buffer width of 80 gives 79 spaces.
        /// </summary>
        public static void __InitModule()
        {
            if (!RedirectIOUnitUsed())
            {
                Console.CursorSize = 15;
                BlankString = new String(' ', Console.BufferWidth - 1);
            }
            else
            {
                // When that type exists, prints a two-line message telling the user to start the
                // program another way, then halts.
                System.Console.WriteLine("Программу с подключенным модулем CRT нельзя запускать по F9.");
                System.Console.WriteLine("Запустите программу, используя Shift-F9");
                PABCSystem.PABCSystem.Halt();
            }
        }
        #endregion InitModuleSection
        /// <summary>
        /// Looks up "__RedirectIOMode.__RedirectIOMode" in the executing assembly; GetType returns
        /// null when no such type exists, so this is true only if the type is compiled in.
        /// </summary>
        public static bool RedirectIOUnitUsed()
        {
            Type type = Assembly.GetExecutingAssembly().GetType("__RedirectIOMode.__RedirectIOMode");
            return type != null;
        }

    }

}

namespace menu_unit
{
    [menu_unit.MenuUnitMarkerAttribute]
    public partial class menu_unit
    {
        public static int cursor_position;// Stores the last selected row (option)

        public static string menu_page = "";// Stores the active menu page (like main and rules, and so on)
        public static bool is_page_switched;// Stores the info for breaking the loop, if page is switched
        public static bool game;// Stores the info for breaking the loop, if you are starting the game

        public static void show_logo()
        {
            menu_unit_implementation______.menu_unit_implementation______.LogoLines logo = new menu_unit_implementation______.menu_unit_implementation______.LogoLines();
            int i, j;
            int x = 7;
            int y = 1;
            logo[1].NullBasedArray[0] = "        _              __                                   ";
            logo[2].NullBasedArray[0] = "  /\\/\\ (_)_ __   ___  / _\\_      _____  ___ _ __   ___ _ __ ";
            logo[3].NullBasedArray[0] = " /    \\| | \"_ \\ / _ \\ \\ \\\\ \\ /\\ / / _ \\/ _ \\ \"_ \\ / _ \\ \"__|";
            logo[4].NullBasedArray[0] = "/ /\\/\\ \\ | | | |  __/ _\\ \\\\ V  V /  __/  __/ |_) |  __/ |   ";
            logo[5].NullBasedArray[0] = "\\/    \\/_|_| |_|\\___| \\__/ \\_/\\_/ \\___|\\___| .__/ \\___|_|   ";
            logo[6].NullBasedArray[0] = "                                           |_|            ";
            CRT.CRT.TextColor(15);
            // Each line is walked with a 1-based j and read at index j - 1, because the strings
            // themselves are zero-based.
            for(i=1; i <=6; i++)
            {
                for(j=1; j <= PABCSystem.PABCSystem.Length(logo[i].NullBasedArray[0]); j++)
                {
                    CRT.CRT.GotoXY(j + x, i + y);
                    PABCSystem.PABCSystem.Write(logo[i].NullBasedArray[0][j - 1]);
                }
            }
        }

        /// <summary>
        /// The inner loop repeats whichever page menu_page names until a key handler sets
        /// is_page_switched; the outer loop ends once game is true, so show_menu returns only after
        /// Start is chosen, while Exit halts instead.
        /// </summary>
        public static void show_menu()
        {
            menu_page = "main";
            game = false;
            while (!game)// If pressed Enter on Start
            {
                // Must be cleared before each dispatch, because the page loops test it and the
                // page just left set it to true.
                is_page_switched = false;
                while (!is_page_switched)// If pressed Esc or any menu-related key 
                {
                    if (menu_page == "main")
                        main_menu();
                    else if (menu_page == "rules")
                        rules_menu();
                    else if (menu_page == "about")
                        about_menu();
                }
                
            }
        }
        
        /// <summary>
        /// Colour and position are set before writing, and the colour stays in effect for later
        /// writes that set none; an off-window position leaves the text at the previous cursor
        /// spot.
        /// </summary>
        public static void PrintAt(string str, int color, int x, int y)// Prints string with any color in any position
        {
            CRT.CRT.TextColor(color);
            CRT.CRT.GotoXY(x, y);
            PABCSystem.PABCSystem.Write(str);
        }

        /// <summary>
        /// Handles one key on the main page: erases the marker on all four rows, moves
        /// cursor_position for 's' and 'w', acts on Enter, then redraws '&gt;' at column 28 on row
        /// 11 + 2 * cursor_position (1 gives 13, 4 gives 19).
        /// </summary>
        public static void cursor(char k)// Handles ansi-keyboard button presses and prints ">" on option
        {
            // Blanking
            PrintAt(" ", 15, 28, 13);
            PrintAt(" ", 15, 28, 15);
            PrintAt(" ", 15, 28, 17);
            PrintAt(" ", 15, 28, 19);
            // Only lower-case 's' and 'w' move, and movement stops at the ends: 's' at 4 stays 4,
            // 'w' at 1 stays 1, and any other key changes nothing.
            switch (k)
            {
                case 's':
                {
                    // Down-WASD-Key
                    if (cursor_position != 4) cursor_position++;
                }
                break;
                case 'w':
                {
                    // Up-WASD-Key
                    if (cursor_position != 1) cursor_position--;
                }
                break;
            }

            // 13 is '\r', the value ReadKey returns for Enter. Choosing 1 sets game and ends the
            // page, 2 and 3 switch to the rules or about page, and 4 clears the screen and halts
            // the program.
            if (k == 13)// Enter-Key
            {
                // Select current option
                switch (cursor_position)
                {
                    case 1:
                        game = true;
                        is_page_switched = true;
                        break;
                    case 2:
                        menu_page = "rules";
                        is_page_switched = true;
                        break;
                    case 3:
                        menu_page = "about";
                        is_page_switched = true;
                        break;
                    case 4:
                        // Exit
                        CRT.CRT.ClrScr();
                        PABCSystem.PABCSystem.Halt();
                        break;
                }
                
            }
            
            // Place the cursor
            switch (cursor_position)
            {
                case 1: PrintAt(">", 15, 28, 13); break;
                case 2: PrintAt(">", 15, 28, 15); break;
                case 3: PrintAt(">", 15, 28, 17); break;
                case 4: PrintAt(">", 15, 28, 19); break;
            }
        }
        
        /// <summary>
        /// Redraws the whole main page and resets the marker to row 1 each time it is shown, so
        /// returning from another page always starts on the first option; each key then goes to
        /// cursor until a choice sets is_page_switched.
        /// </summary>
        public static void main_menu()// Just output of the main menu
        {
            CRT.CRT.ClrScr();
            
            show_logo();
            PrintAt("AKA свипер майнов", 9, 51, 8);
            PrintAt("или же просто Сапер", 12, 49, 9);
            
            PrintAt("Начать игру", 15, 30, 13);
            PrintAt("Правила и управление", 15, 30, 15);
            PrintAt("Об авторе", 15, 30, 17);
            PrintAt("Выход", 15, 30, 19);
            PrintAt(">", 15, 28, 13);
            cursor_position = 1;
            while (!is_page_switched)
            {
                cursor(CRT.CRT.ReadKey());
            }
        }
        
        /// <summary>
        /// Draws a 70 by 18 frame, writes the rules and controls inside it with the return label
        /// below it on row 20, and waits for Enter.
        /// </summary>
        public static void rules_menu()// Rules and controls
        {
            CRT.CRT.ClrScr();
            
            int i, j;
            // Outlining a canvas
            for (i = 1; i <= 18; i++)
            {
                for (j = 1; j <= 70; j++)
                {
                    CRT.CRT.TextColor(15);
                    CRT.CRT.GotoXY(j, i);
                    // Border cells are rows 1 and 18 and columns 1 and 70; every inner cell is
                    // written as a space, which also blanks that area.
                    if (i == 1 || i == 18 || j == 1 || j == 70)
                    {
                        PABCSystem.PABCSystem.Write('█');
                    }
                    else
                    {
                        PABCSystem.PABCSystem.Write(' ');
                    }
                }
            }
            
            // Display rules
            PrintAt("Число в ячейке показывает, сколько мин скрыто вокруг данной ячейки", 15, 3, 3);
            PrintAt("Если рядом с открытой ячейкой есть пустая ячейка, то", 15, 3, 5);
            PrintAt("она откроется автоматически", 15, 3, 6);
            PrintAt("Если вы открыли ячейку с миной, то игра проиграна", 15, 3, 8);
            PrintAt("Игра продолжается до тех пор, пока вы не откроете все", 15, 3, 10);
            PrintAt("незаминированные ячейки.", 15, 3, 11);
            PrintAt("Для того, чтобы открыть ячейку нажмите V", 15, 3, 13);
            PrintAt("Для того, чтобы пометить ячейку, как мину, нажмите C", 15, 3, 15);
            
            PrintAt("> В главное меню", 15, 2, 20);
            // Polls KeyPressed in a loop; keys other than Enter are read and dropped, and Enter
            // sets menu_page to "main" and ends the page.
            while (!is_page_switched)
            {
                if (CRT.CRT.KeyPressed())
                {
                    if (CRT.CRT.ReadKey() == '\r')
                    {
                        menu_page = "main";
                        is_page_switched = true;
                    }
                }
            }
            
        }
        
        /// <summary>
        /// Same layout and exit handling as rules_menu, with a 70 by 15 frame, a block of fixed
        /// text lines and the return label on row 18, below the frame.
        /// </summary>
        public static void about_menu()// Brief info about me
        {
            CRT.CRT.ClrScr();
            
            int i, j;
            // Outlining a canvas
            for (i = 1; i <= 15; i++)
            {
                for (j = 1; j <= 70; j++)
                {
                    CRT.CRT.TextColor(15);
                    CRT.CRT.GotoXY(j, i);
                    if (i == 1 || i == 15 || j == 1 || j == 70)
                    {
                        PABCSystem.PABCSystem.Write('█');
                    }
                    else
                    {
                        PABCSystem.PABCSystem.Write(' ');
                    }
                }
            }
            
            // Display about
            PrintAt("Игрушка написана Автором (author01)", 15, 3, 3);
            PrintAt("Зачем? Ради практики и немного от безделия", 15, 3, 5);
            PrintAt("Как связатся? Думаю не стоит.", 15, 3, 7);
            PrintAt("Но если совсем нужно, то: author@mail.example", 15, 3, 9);
            PrintAt("Отель? Триваго", 15, 3, 11);
            PrintAt("Орда? Сосатб", 15, 3, 13);
            
            PrintAt("> В главное меню", 15, 3, 18);
            while (!is_page_switched)
            {
                if (CRT.CRT.KeyPressed())
                {
                    if (CRT.CRT.ReadKey() == '\r')
                    {
                        menu_page = "main";
                        is_page_switched = true;
                    }
                }
            }
            
        }

        #region InitModuleSection
        #endregion InitModuleSection
    }

}


namespace menu_unit_implementation______
{
    [menu_unit_implementation______.MenuUnitImplMarkerAttribute]
    public partial class menu_unit_implementation______
    {

        #region InitModuleSection
        #endregion InitModuleSection

    }
    
    public sealed partial class OneBasedStringArray : System.Collections.IEnumerable
    , System.Collections.Generic.IEnumerable<System.String>
    {
        /// <summary>
        /// Allocates the single backing slot and sets it to "", so a new instance holds an empty
        /// string rather than null.
        /// </summary>
        private void InitTypes()
{
            NullBasedArray = new System.String[1];
			for (var __i = 0; __i <= 1-1; __i++)
                NullBasedArray[__i] = "";
        }

        public OneBasedStringArray()
{
            InitTypes();
        }
        /// <summary>
        /// Returns a new instance with the one element copied; strings are immutable, so later
        /// writes to either instance do not affect the other.
        /// </summary>
        public OneBasedStringArray Clone()
{
			var a1 = new OneBasedStringArray();
			System.Array.Copy(NullBasedArray,a1.NullBasedArray,1);
			return a1;
		}
		/// <summary>
		/// One-based access: index 1 reads NullBasedArray[0], while index 0 or 2 falls outside the
		/// array and throws IndexOutOfRangeException.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("index")]
		internal System.String this[int param]
{
            get => NullBasedArray[param-1];
			set
{
				NullBasedArray[param-1]=value;
			}
		}
		
        public System.Collections.IEnumerator GetEnumerator()
{
			return NullBasedArray.GetEnumerator();
		}
		
		System.Collections.Generic.IEnumerator<System.String> System.Collections.Generic.IEnumerable<System.String>.GetEnumerator()
{
			return ((System.Collections.Generic.IEnumerable<System.String>)NullBasedArray).GetEnumerator();
		}
		/// <summary>
		/// Compares the single element as strings, so two separate instances holding equal text are
		/// equal.
		/// </summary>
		public static bool operator ==(OneBasedStringArray a, OneBasedStringArray b) 
{
			for (var __i = 0; __i <= 1-1; __i++)
			{
				if (a.NullBasedArray[__i]!=b.NullBasedArray[__i]) return false;
			}
			return true;
		}
		public static bool operator !=(OneBasedStringArray a, OneBasedStringArray b) 
{
			for (var __i = 0; __i <= 1-1; __i++)
			{
				if (a.NullBasedArray[__i]!=b.NullBasedArray[__i]) return true;
			}
			return false;
		}
	}
}
namespace minesweeper
{
    public sealed partial class IntIndexArray : System.Collections.IEnumerable
    , System.Collections.Generic.IEnumerable<System.Int32>
    {
        /// <summary>
        /// Allocates UpperIndex zeroed integers; UpperIndex also sets how many slots Clone copies
        /// and both equality operators compare.
        /// </summary>
        private void InitTypes()
{
            NullBasedArray = new System.Int32[UpperIndex];
		}

        public IntIndexArray()
{
            InitTypes();
		}
        /// <summary>
        /// Copies all UpperIndex values into a new instance, so changes to the clone leave the
        /// original as it was.
        /// </summary>
        public IntIndexArray Clone()
{
			var a1 = new IntIndexArray();
			System.Array.Copy(NullBasedArray,a1.NullBasedArray,UpperIndex);
			return a1;
		}
		/// <summary>
		/// Index i maps to slot i - 1, so valid indices run from 1 to UpperIndex; index 1 is slot
		/// 0.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("index")]
		internal System.Int32 this[int param]
{
            get => NullBasedArray[param-1];
			set
{
				NullBasedArray[param-1]=value;
			}
		}
		
        public System.Collections.IEnumerator GetEnumerator()
{
			return NullBasedArray.GetEnumerator();
		}
		
		System.Collections.Generic.IEnumerator<System.Int32> System.Collections.Generic.IEnumerable<System.Int32>.GetEnumerator()
{
			return ((System.Collections.Generic.IEnumerable<System.Int32>)NullBasedArray).GetEnumerator();
		}
		/// <summary>
		/// Compares slot by slot and returns false at the first difference.
		/// </summary>
		public static bool operator ==(IntIndexArray a, IntIndexArray b) 
{
			for (var __i = 0; __i <= UpperIndex-1; __i++)
			{
				if (a.NullBasedArray[__i]!=b.NullBasedArray[__i]) return false;
			}
			return true;
		}
		public static bool operator !=(IntIndexArray a, IntIndexArray b) 
{
			for (var __i = 0; __i <= UpperIndex-1; __i++)
			{
				if (a.NullBasedArray[__i]!=b.NullBasedArray[__i]) return true;
			}
			return false;
		}
	}
}
namespace minesweeper
{
    public sealed partial class IntIndexArrayCopy : System.Collections.IEnumerable
    , System.Collections.Generic.IEnumerable<System.Int32>
    {
        /// <summary>
        /// Same shape as IntIndexArray: UpperIndex zeroed slots, one-based indexing, a copying
        /// Clone and slot-by-slot equality.
        /// </summary>
        private void InitTypes()
{
            NullBasedArray = new System.Int32[UpperIndex];
		}

        public IntIndexArrayCopy()
{
            InitTypes();
		}
        public IntIndexArrayCopy Clone()
{
			var a1 = new IntIndexArrayCopy();
			System.Array.Copy(NullBasedArray,a1.NullBasedArray,UpperIndex);
			return a1;
		}
		[System.Runtime.CompilerServices.IndexerName("index")]
		internal System.Int32 this[int param]
{
            get => NullBasedArray[param-1];
			set
{
				NullBasedArray[param-1]=value;
			}
		}
		
        public System.Collections.IEnumerator GetEnumerator()
{
			return NullBasedArray.GetEnumerator();
		}
		
		System.Collections.Generic.IEnumerator<System.Int32> System.Collections.Generic.IEnumerable<System.Int32>.GetEnumerator()
{
			return ((System.Collections.Generic.IEnumerable<System.Int32>)NullBasedArray).GetEnumerator();
		}
		public static bool operator ==(IntIndexArrayCopy a, IntIndexArrayCopy b) 
{
			for (var __i = 0; __i <= UpperIndex-1; __i++)
			{
				if (a.NullBasedArray[__i]!=b.NullBasedArray[__i]) return false;
			}
			return true;
		}
		public static bool operator !=(IntIndexArrayCopy a, IntIndexArrayCopy b) 
{
			for (var __i = 0; __i <= UpperIndex-1; __i++)
			{
				if (a.NullBasedArray[__i]!=b.NullBasedArray[__i]) return true;
			}
			return false;
		}
	}
}
