using System;
using System.Security.Cryptography;
using System.Text;
using ByteUtilities;

namespace SecureEnvelopes
{
	internal class SecureEnvelope
	{
		private byte sessionId;

		private FrameHeaders.FrameHeader header;

		private byte[] nonce;

		private byte[] checksumBytes;

		internal long Initialize(byte p, byte q, byte r, byte s, byte[] t, short u)
		{
			this.sessionId = p;
			this.header = new FrameHeaders.FrameHeader(191, q, r, s);
			this.header.SetPayload(t, u);
			using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
			{
				rng.GetBytes(this.nonce);
			}
			return 0L;
		}

		internal byte[] Encode(byte[] p)
		{
			int num = 0;
			byte[] array;
			Random random;
			byte[] array2;
			num = 0;
			array = new byte[529];
			random = new Random();
			random.NextBytes(array);
			array[num++] = this.sessionId;
			array2 = this.header.ToBytes();
			if (array2.Length == 0)
			{
				return null;
			}
			Array.Copy(array2, 0L, array, (long)num, (long)array2.Length);
			array[525] = this.nonce[0];
			array[526] = this.nonce[1];
			short num2 = (short)Checksums.Checksum.Compute(Checksums.Checksum.ChecksumAlgorithm.Crc32, array, array.Length - 2);
			this.checksumBytes[0] = ByteHelper.HighByte(num2);
			this.checksumBytes[1] = ByteHelper.LowByte(num2);
			array[527] = this.checksumBytes[0];
			array[528] = this.checksumBytes[1];
			if (0L != this.SignPacket(array, p))
			{
				return null;
			}
			return array;
		}

		internal long Verify(HidTransfer.SecureHidDevice p)
		{
			if (p.GetHeaderFirst() != this.sessionId)
			{
				return 1L;
			}
			short num = ByteHelper.MakeShort(this.nonce[0], this.nonce[1]);
			short num2 = ByteHelper.MakeShort(p.GetResponseBuffer()[0], p.GetResponseBuffer()[1]);
			num = (short)((int)num >> 1);
			num += this.sessionId;
			num &= 32767;
			num2 &= 32767;
			if (num2 != num)
			{
				return 2L;
			}
			return 0L;
		}

		private long SignPacket(byte[] p, byte[] q)
		{
			byte[] array = new byte[8];
			if (0L != MacProviders.MacProvider.Seal(p, q, array))
			{
				return 1L;
			}
			return 0L;
		}

		private long CheckPacket(byte[] p, byte[] q)
		{
			byte[] array = new byte[8];
			if (0L != MacProviders.MacProvider.Unseal(p, q, array))
			{
				return 1L;
			}
			return 0L;
		}

		public SecureEnvelope()
		{
			this.nonce = new byte[]
			{
				0,
				0
			};
			this.checksumBytes = new byte[]
			{
				0,
				0
			};
		}
	}
}
