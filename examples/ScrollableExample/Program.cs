using System;
using vdScrollableControl;

namespace ScrollableExample
{
    class Program
    {
        static void Main()
        {
            Console.WriteLine("Dump.StartUp = " + Dump.StartUp);
            Dump.StartUp = false;
            Console.WriteLine("after Dump.StartUp = false: Dump.StartUp = " + Dump.StartUp);
        }
    }
}
