// The other halves of the classes in MinesweeperUnits.cs: the menu unit's markers and logo lines,
// and the arrays' storage.

namespace menu_unit
{
    public partial class menu_unit
    {
        public class MenuUnitMarkerAttribute : System.Attribute { }
    }
}

namespace menu_unit_implementation______
{
    public partial class menu_unit_implementation______
    {
        public class MenuUnitImplMarkerAttribute : System.Attribute { }

        /// <summary>
        /// The six rows of the logo, 1 to 6, each a string of its own.
        /// </summary>
        public sealed class LogoLines
        {
            public OneBasedStringArray[] NullBasedArray = new OneBasedStringArray[6];

            public LogoLines()
            {
                for (var __i = 0; __i <= 6-1; __i++)
                    NullBasedArray[__i] = new OneBasedStringArray();
            }

            internal OneBasedStringArray this[int param]
            {
                get => NullBasedArray[param-1];
            }
        }
    }

    public sealed partial class OneBasedStringArray
    {
        public System.String[] NullBasedArray;
    }
}

// Nothing in the program uses these two arrays, and no file gives their upper bound: four is
// assumed.
namespace minesweeper
{
    public sealed partial class IntIndexArray
    {
        public const int UpperIndex = 4;
        public System.Int32[] NullBasedArray;
    }

    public sealed partial class IntIndexArrayCopy
    {
        public const int UpperIndex = 4;
        public System.Int32[] NullBasedArray;
    }
}
