using System;
using ByteUtilities;
using LicenseGuard;

namespace HidTransfer
{
	// One device reply, unsealed with the request's key. Its layout: [0] session id, [1..2] status word
	// (high, low), [3..4] the nonce answer (low, high), [5..6] data length (low, high), [7..] data,
	// [527..528] the low 16 bits of the CRC-32 over [0..527) (high, low), as in a request.
	internal class SecureHidDevice
	{
		private const int DataStart = 7;

		private byte[] image;

		private int length;

		public long LoadImage(byte[] reply, byte[] key)
		{
			if (reply == null || reply.Length != KeyGuard.ExtendedFlags + 17)
			{
				return 1L;
			}
			byte[] array = (byte[])reply.Clone();
			if (0L != MacProviders.MacProvider.Unseal(array, key, new byte[8]))
			{
				return 1L;
			}
			short crc = (short)Checksums.Checksum.Compute(Checksums.Checksum.ChecksumAlgorithm.Crc32, array, array.Length - 2);
			if (array[array.Length - 2] != ByteHelper.HighByte(crc) || array[array.Length - 1] != ByteHelper.LowByte(crc))
			{
				return 2L;
			}
			int count = ByteHelper.MakeShort(array[5], array[6]);
			if (count < 0 || DataStart + count > array.Length - 2)
			{
				return 3L;
			}
			this.image = array;
			this.length = count;
			return 0L;
		}

		// true when the status word is not 0x9000 (OK)
		public bool IsActive()
		{
			return (ushort)this.ComputeStatus() != 0x9000;
		}

		public short ComputeStatus()
		{
			return ByteHelper.MakeShort(this.image[2], this.image[1]);
		}

		public byte GetHeaderFirst()
		{
			return this.image[0];
		}

		public byte[] GetResponseBuffer()
		{
			return new byte[] { this.image[3], this.image[4] };
		}

		public long SubmitPayload(byte[] output)
		{
			if (output.Length > this.length)
			{
				return 1L;
			}
			Array.Copy(this.image, DataStart, output, 0, output.Length);
			return 0L;
		}
	}
}
