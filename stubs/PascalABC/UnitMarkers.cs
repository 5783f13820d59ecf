// Stand-in for the marker attributes of PascalABC.NET's units CRT, __RunMode and PABCExtensions,
// which the compiler puts on each unit's classes; they carry nothing.
using System;

namespace CRT
{
    public partial class CRT
    {
        public class CrtMarkerAttribute : Attribute { }
    }
}

namespace CRT_implementation______
{
    public partial class CRT_implementation______
    {
        public class CrtImplMarkerAttribute : Attribute { }
    }
}

namespace __RunMode
{
    public partial class __RunMode
    {
        public class RunModeMarkerAttribute : Attribute { }
    }
}

namespace __RunMode_implementation______
{
    public partial class __RunMode_implementation______
    {
        public class RunModeImplMarkerAttribute : Attribute { }
    }
}

namespace PABCExtensions
{
    public partial class PABCExtensions
    {
        public class ExtensionsMarkerAttribute : Attribute { }
    }
}

namespace PABCExtensions_implementation______
{
    public partial class PABCExtensions_implementation______
    {
        public class ExtensionsImplMarkerAttribute : Attribute { }
    }
}
