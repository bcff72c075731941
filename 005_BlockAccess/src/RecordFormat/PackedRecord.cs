using System;
using System.Text;

namespace RecordFormat
{
	internal class PackedRecord
	{
		private const int Magic = 1381257809;

		private uint signature;

		private uint sequence;

		private byte[] blockA;

		private byte[] blockB;

		private byte[] blockC;

		private byte[] prefix;

		private byte[] dataBlock;

		private byte[] suffix;

		private byte[] padding;

		private byte[] footer;

		private byte[] extraBlockA;

		private byte[] extraBlockB;

		private uint flags;

		private uint length;

		private uint counter;

		private uint reservedA;

		private uint reservedB;

		private byte[] tail;

		private uint checksum;

		public PackedRecord(byte cardType, string productKey, byte[] secret, byte[] appId, byte[] keyData, string licenseName)
		{
			this.signature = Magic;
			this.sequence = cardType;
			this.blockA = new VariantBuffers.VariantBuffer(Encoding.ASCII.GetBytes(productKey), 32).GetBytes();
			this.blockB = new VariantBuffers.VariantBuffer(secret, 16).GetBytes();
			this.blockC = new VariantBuffers.VariantBuffer(appId, 32).GetBytes();
			this.prefix = new byte[32];
			this.dataBlock = new VariantBuffers.VariantBuffer(keyData, 128).GetBytes();
			this.suffix = new VariantBuffers.VariantBuffer(Encoding.ASCII.GetBytes(licenseName), 32).GetBytes();
			this.padding = new byte[8];
			this.footer = new byte[8];
			this.extraBlockA = new byte[16];
			this.extraBlockB = new byte[16];
			this.tail = new byte[16];
			this.reservedA = 65535U;
			this.reservedB = 65535U;
		}

		public byte[] Serialize()
		{
			int num = 0;
			byte[] array;
			byte[] array2;
			num = 0;
			array = new byte[1024];
			Array.Copy(BitConverter.GetBytes(this.signature), 0L, array, 0L, 4L);
			num += 4;
			Array.Copy(BitConverter.GetBytes(this.sequence), 0L, array, num, 4L);
			num += 4;
			Array.Copy(this.blockA, 0L, array, num, this.blockA.Length);
			num += this.blockA.Length;
			Array.Copy(this.blockB, 0L, array, num, this.blockB.Length);
			num += this.blockB.Length;
			Array.Copy(this.blockC, 0L, array, num, this.blockC.Length);
			num += this.blockC.Length;
			Array.Copy(this.prefix, 0L, array, num, this.prefix.Length);
			num += this.prefix.Length;
			Array.Copy(this.dataBlock, 0L, array, num, this.dataBlock.Length);
			num += this.dataBlock.Length;
			Array.Copy(this.suffix, 0L, array, num, this.suffix.Length);
			num += this.suffix.Length;
			Array.Copy(this.padding, 0L, array, num, this.padding.Length);
			num += this.padding.Length;
			Array.Copy(this.footer, 0L, array, num, this.footer.Length);
			num += this.footer.Length;
			Array.Copy(this.extraBlockA, 0L, array, num, this.extraBlockA.Length);
			num += this.extraBlockA.Length;
			Array.Copy(this.extraBlockB, 0L, array, num, this.extraBlockB.Length);
			num += this.extraBlockB.Length;
			Array.Copy(BitConverter.GetBytes(this.flags), 0L, array, num, 4L);
			num += 4;
			Array.Copy(BitConverter.GetBytes(this.length), 0L, array, num, 4L);
			num += 4;
			Array.Copy(BitConverter.GetBytes(this.counter), 0L, array, num, 4L);
			num += 4;
			Array.Copy(BitConverter.GetBytes(this.reservedA), 0L, array, num, 4L);
			num += 4;
			Array.Copy(BitConverter.GetBytes(this.reservedB), 0L, array, num, 4L);
			num += 4;
			Array.Copy(this.tail, 0L, array, num, this.tail.Length);
			num += this.tail.Length;
			this.checksum = Checksums.Checksum.Compute(Checksums.Checksum.ChecksumAlgorithm.Crc32, array, num);
			Array.Copy(BitConverter.GetBytes(this.checksum), 0L, array, num, 4L);
			num += 4;
			Array.Resize<byte>(ref array, num);
			array2 = (array);
			return array2;
		}

		public long GetSequence()
		{
			return (long)((ulong)this.sequence);
		}

		public uint GetCounter()
		{
			return this.counter;
		}

		public void SetCounter(uint p)
		{
			this.counter = p;
		}

		public uint GetLength()
		{
			return this.length;
		}

		public void SetLength(uint p)
		{
			this.length = p;
		}

		public uint GetFlags()
		{
			return this.flags;
		}

		public void SetFlags(uint p)
		{
			this.flags = p;
		}

		public byte[] GetPrefix()
		{
			return this.prefix;
		}

		public void SetPrefix(byte[] p)
		{
			this.prefix = p;
		}

		public byte[] GetSuffix()
		{
			return this.suffix;
		}

		public void SetSuffix(byte[] p)
		{
			this.suffix = p;
		}

		public byte[] GetPadding()
		{
			return this.padding;
		}

		public byte[] GetFooter()
		{
			return this.footer;
		}
	}
}
