using System;
using System.Text;
using ByteUtilities;
using Commands;
using LicenseGuard;

namespace KeyHandling
{
	// Work the dongle does with its keys: encrypting, reading named licences, deriving a licence key.
	internal class KeyManager
	{
		private SecureChannel.ChannelSession channel;

		public KeyManager(SecureChannel.ChannelSession channel)
		{
			this.channel = channel;
		}

		public long Transform(long handle, bool encrypt, byte slot, byte[] input, byte[] output)
		{
			return this.channel.SealPayload(handle, encrypt ? CipherMode.Encrypt : CipherMode.Decrypt, slot, 0, input, output);
		}

		public long ReadNamed(long handle, string name, ref byte[] data)
		{
			return this.channel.SealPayload(handle, CipherMode.ReadNamed, 0, 0, ByteHelper.StringToBytes(name), data);
		}

		// Sends a serialized PackedRecord; the device answers with the licence text.
		public long DeriveKey(long handle, byte[] packed, ref string key)
		{
			byte[] array = new byte[KeyGuard.ExtendedFlags];
			if (0L != this.channel.SealPayload(handle, CipherMode.DeriveKey, 0, 0, packed, array))
			{
				return 1L;
			}
			key = Encoding.ASCII.GetString(array).TrimEnd('\0');
			return 0L;
		}
	}
}
