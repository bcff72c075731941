using System;
using OpenVDF;

namespace OpenVdfExample
{
    class Program
    {
        static void Main()
        {
            foreach (ObjectCode c in new[] { ObjectCode.COD_ARC, ObjectCode.COD_BLOCK, ObjectCode.COD_LINE, ObjectCode.COD_UNKNOWN })
                Console.WriteLine(c + " = " + (int)c);
        }
    }
}
