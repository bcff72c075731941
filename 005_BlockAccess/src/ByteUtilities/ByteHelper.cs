using System;
using System.Text;

namespace ByteUtilities
{
    static class ByteHelper
    {
        public static byte[] StringToBytes(String text)
        {
            return Encoding.Default.GetBytes(text);
        }

        public static byte HighByte(short value)
        {
            byte[] bytes = BitConverter.GetBytes(value);
            return bytes[1];
        }

        public static byte LowByte(short value)
        {
            byte[] bytes = BitConverter.GetBytes(value);
            return bytes[0];
        }

        public static short MakeShort(byte low, byte high)
        {
            return (short)(high * 256 + low);
        }

        public static void CopyInto(byte[] destination, byte[] source)
        {
            Array.Copy(source, destination, source.Length);
        }

        public static void CopyRange(byte[] destination, long destinationIndex, byte[] source, long sourceIndex, long length)
        {
            Array.Copy(source, sourceIndex, destination, destinationIndex, length);
        }

        public static long CompareBytes(byte[] left, byte[] right)
        {
            long length = left.Length > right.Length ? right.Length : left.Length;

            for (int i = 0; i < length; i++)
            {
                if (left[i] > right[i])
                {
                    return 1L;
                }
                else if (left[i] < right[i])
                {
                    return (-1L);
                }
            }

            return 0L;
        }
    }
}
