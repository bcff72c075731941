/*
 * Declares a contract for values that produce bytes and report their type, length and size.
 */
using System;

namespace ValueDescriptors
{
    internal interface IValueDescriptor
    {
        byte[] GetBytes();

        long ReadInto(byte[] buffer, int offset);

        Type VarType { get; }

        int Length { get; }

        int Size { get; }
    }
}
