// Stand-in for PascalABC.NET's system unit PABCSystem: only the members that the game's two files
// call, on the .NET library.
using System;
using System.IO;
using System.Reflection;
using System.Text;
using System.Threading;

namespace PABCSystem
{
    /// <summary>
    /// A text file: its name, and its reader while it is open.
    /// </summary>
    public class Text
    {
        internal string name;
        internal TextReader reader;
    }

    public static class PABCSystem
    {
        static Random random = new Random();

        public static string[] _CommandLineArgs = new string[0];

        /// <summary>
        /// Called with the exception before an unhandled exception ends the program, when set.
        /// </summary>
        public static Action<Exception> ExecuteBeforeProcessTerminateIn__Mode;

        public static string[] CommandLineArgs()
        {
            return _CommandLineArgs;
        }

        public static bool ExecuteAssemlyIsDll()
        {
            return Assembly.GetExecutingAssembly().ManifestModule.Name.EndsWith(".dll", StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Read off the subsystem in the PE header of the program that runs: 3 is the console.
        /// </summary>
        public static bool IsConsoleApplication
        {
            get
            {
                using (var exe = new BinaryReader(File.OpenRead(GetEXEFileName())))
                {
                    exe.BaseStream.Position = 0x3C;
                    exe.BaseStream.Position = exe.ReadInt32() + 0x5C;
                    return exe.ReadUInt16() == 3;
                }
            }
        }

        public static string GetEXEFileName()
        {
            return Assembly.GetEntryAssembly().Location;
        }

        public static string ExtractFileName(string fname)
        {
            return Path.GetFileName(fname);
        }

        public static void Halt()
        {
            Environment.Exit(0);
        }

        public static void Sleep(int ms)
        {
            Thread.Sleep(ms);
        }

        public static void Randomize()
        {
            random = new Random();
        }

        /// <summary>
        /// A whole number from 0 to n - 1.
        /// </summary>
        public static int Random(int n)
        {
            return random.Next(n);
        }

        /// <summary>
        /// Rounds half away from zero, as Pascal does.
        /// </summary>
        public static int Round(double x)
        {
            return (int)Math.Round(x, MidpointRounding.AwayFromZero);
        }

        public static void Str(int x, ref string s)
        {
            s = x.ToString();
        }

        public static int Length(string s)
        {
            return s.Length;
        }

        public static char Chr(int code)
        {
            return (char)code;
        }

        public static void Write(char c)
        {
            Console.Write(c);
        }

        public static void Write(string s)
        {
            Console.Write(s);
        }

        /// <summary>
        /// Copies the part that both arrays cover from source into dest, and returns dest. A
        /// source of null leaves dest as it is.
        /// </summary>
        public static Array CopyWithSize(Array source, Array dest)
        {
            if (source == null)
                return dest;
            var lengths = new int[dest.Rank];
            for (int d = 0; d < dest.Rank; d++)
            {
                lengths[d] = Math.Min(source.GetLength(d), dest.GetLength(d));
                if (lengths[d] == 0)
                    return dest;
            }
            var index = new int[dest.Rank];
            while (true)
            {
                dest.SetValue(source.GetValue(index), index);
                int d = dest.Rank - 1;
                while (d >= 0 && ++index[d] == lengths[d])
                    index[d--] = 0;
                if (d < 0)
                    return dest;
            }
        }

        public static void TextFileInit(ref Text f)
        {
            f = new Text();
        }

        public static void Assign(Text f, string name)
        {
            f.name = name;
        }

        /// <summary>
        /// Opens the file for reading; a missing file throws.
        /// </summary>
        public static void Reset(Text f)
        {
            f.reader = new StreamReader(f.name);
        }

        /// <summary>
        /// The next number, past any spaces and line ends; a value out of the type's range throws.
        /// </summary>
        public static void Read(Text f, ref byte x)
        {
            x = Convert.ToByte(ReadNumber(f));
        }

        public static void Read(Text f, ref ushort x)
        {
            x = Convert.ToUInt16(ReadNumber(f));
        }

        /// <summary>
        /// Skips the rest of the line.
        /// </summary>
        public static void Readln(Text f)
        {
            f.reader.ReadLine();
        }

        public static void Close(Text f)
        {
            f.reader.Dispose();
            f.reader = null;
        }

        static long ReadNumber(Text f)
        {
            while (f.reader.Peek() >= 0 && char.IsWhiteSpace((char)f.reader.Peek()))
                f.reader.Read();
            var number = new StringBuilder();
            while (f.reader.Peek() >= 0 && (char.IsDigit((char)f.reader.Peek()) || number.Length == 0 && (f.reader.Peek() == '-' || f.reader.Peek() == '+')))
                number.Append((char)f.reader.Read());
            return long.Parse(number.ToString());
        }
    }
}
