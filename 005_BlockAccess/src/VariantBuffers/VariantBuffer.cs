using System;

namespace VariantBuffers
{
	internal class VariantBuffer : ValueDescriptors.IValueDescriptor
	{
		private int length;

		private byte[] buffer;

		public VariantBuffer(byte p)
		{
			this.buffer = new byte[1];
			this.buffer[0] = p;
			this.length = 1;
		}

		public VariantBuffer(byte[] p, int q)
		{
			this.buffer = new byte[q];
			this.length = q;
			int num = p.Length;
			long num2 = (long)((num > q) ? q : num);
			for (int num3 = 0; num3 < num2; num3++)
			{
				this.buffer[num3] = p[num3];
			}
		}

		public byte[] GetBytes()
		{
			return this.buffer;
		}

		public long ReadInto(byte[] p, int q)
		{
			Array.Copy(p, (long)q, this.buffer, 0L, (long)this.length);
			return 0L;
		}

		public byte[] GetBuffer()
		{
			return this.buffer;
		}

		public Type VarType
		{
			get
			{
				return typeof(byte[]);
			}
		}

		public int Length
		{
			get
			{
				return this.length;
			}
		}

		public int Size
		{
			get
			{
				return this.length;
			}
		}
	}
}
