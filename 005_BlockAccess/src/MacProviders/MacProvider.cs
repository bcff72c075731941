namespace MacProviders
{
	// Seals and unseals a packet in place: bytes 1.. (byte 0, the session id, stays clear) in 8-byte blocks,
	// each XORed with the 8-byte key and the previous sealed block. The last sealed block is the MAC.
	internal static class MacProvider
	{
		internal static long Seal(byte[] packet, byte[] key, byte[] mac8)
		{
			return MacProvider.Chain(packet, key, mac8, true);
		}

		internal static long Unseal(byte[] packet, byte[] key, byte[] mac8)
		{
			return MacProvider.Chain(packet, key, mac8, false);
		}

		private static long Chain(byte[] packet, byte[] key, byte[] mac8, bool seal)
		{
			if (packet == null || key == null || key.Length == 0)
			{
				return 1L;
			}
			byte[] previous = new byte[8];
			for (int start = 1; start + 8 <= packet.Length; start += 8)
			{
				for (int i = 0; i < 8; i++)
				{
					byte sealedByte = seal ? (byte)(packet[start + i] ^ key[i % key.Length] ^ previous[i]) : packet[start + i];
					packet[start + i] = (byte)(packet[start + i] ^ key[i % key.Length] ^ previous[i]);
					previous[i] = sealedByte;
				}
			}
			System.Array.Copy(previous, mac8, mac8.Length);
			return 0L;
		}
	}
}
