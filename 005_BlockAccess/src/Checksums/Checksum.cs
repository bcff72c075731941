using Force.Crc32;

namespace Checksums
{
	internal static class Checksum
	{
		internal enum ChecksumAlgorithm
		{
			Crc16,
			Crc32
		}

		// Checksums data[0 .. length): CRC-32 (IEEE) or CRC-16 (polynomial 0x8005, reflected, initial 0).
		internal static uint Compute(ChecksumAlgorithm algorithm, byte[] data, int length)
		{
			if (algorithm == ChecksumAlgorithm.Crc32)
			{
				return Crc32Algorithm.Compute(data, 0, length);
			}
			uint crc = 0;
			for (int i = 0; i < length; i++)
			{
				crc ^= data[i];
				for (int bit = 0; bit < 8; bit++)
				{
					crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
				}
			}
			return crc;
		}
	}
}
