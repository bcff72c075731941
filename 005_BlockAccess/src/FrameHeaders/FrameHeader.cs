using System;
using ByteUtilities;

namespace FrameHeaders
{
	internal class FrameHeader
	{
		private byte tag;

		private byte command;

		private byte param1;

		private byte param2;

		private byte lengthHigh;

		private byte lengthLow;

		private byte[] payload;

		private byte countHigh;

		private byte countLow;

		private byte[] reservedA;

		private byte[] reservedB;

		public FrameHeader(byte p, byte q, byte r, byte s)
		{
			this.reservedA = new byte[2];
			this.reservedB = new byte[2];
			this.tag = p;
			this.command = q;
			this.param1 = r;
			this.param2 = s;
		}

		internal long SetPayload(byte[] p, short q)
		{
			short num = 0;
			if (p != null)
			{
				num = (short)p.Length;
			}
			this.lengthHigh = ByteHelper.HighByte(num);
			this.lengthLow = ByteHelper.LowByte(num);
			if (num > 0)
			{
				this.payload = new byte[(int)num];
				Array.Copy(p, 0L, this.payload, 0L, (long)num);
			}
			this.countHigh = ByteHelper.HighByte(q);
			this.countLow = ByteHelper.LowByte(q);
			return 0L;
		}

		internal long GetLength()
		{
			return ByteHelper.MakeShort(this.lengthLow, this.lengthHigh);
		}

		internal long GetCount()
		{
			return ByteHelper.MakeShort(this.countLow, this.countHigh);
		}

		internal long GetSize()
		{
			long num = 4L;
			long num2 = this.GetLength();
			num += 2L;
			num += num2;
			return num + 2L;
		}

		internal byte[] ToBytes()
		{
			long num = 0L;
			long num2 = this.GetSize();
			long num3 = this.GetLength();
			byte[] array = new byte[num2];
			array[num++] = this.tag;
			array[num++] = this.command;
			array[num++] = this.param1;
			array[num++] = this.param2;
			array[num++] = this.lengthLow;
			array[num++] = this.lengthHigh;
			if (this.payload != null)
			{
				Array.Copy(this.payload, 0L, array, num, num3);
				num += num3;
			}
			array[num++] = this.countLow;
			array[num++] = this.countHigh;
			return array;
		}
	}
}
