using System.Runtime.InteropServices;

namespace Stack
{
    /// <summary>
    /// The Stack unit: a stack of whole numbers in nodes of unmanaged memory, each holding its
    /// number in x. A pair goes in with PushTwo and comes out with two Pops, x first.
    /// </summary>
    public static unsafe class Stack
    {
        static void Push(int value, ref node* stack)
        {
            node* top = (node*)Marshal.AllocHGlobal(sizeof(node));
            top->x = value;
            top->next = stack;
            stack = top;
        }

        public static void PushTwo(int x, int y, ref node* stack)
        {
            Push(y, ref stack);
            Push(x, ref stack);
        }

        public static int Pop(ref node* stack)
        {
            node* top = stack;
            int value = top->x;
            stack = top->next;
            Marshal.FreeHGlobal((System.IntPtr)top);
            return value;
        }

        public static bool Empty(node* stack)
        {
            return stack == null;
        }

        /// <summary>
        /// Frees every node, leaving the stack empty.
        /// </summary>
        public static void Delete(ref node* stack)
        {
            while (stack != null)
                Pop(ref stack);
        }
    }
}
