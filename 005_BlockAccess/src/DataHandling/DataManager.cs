using System;
using System.Linq;
using Commands;

namespace DataHandling
{
	// The dongle's data blocks: key data, the licence header and body, and the slots read by code.
	internal class DataManager
	{
		private SecureChannel.ChannelSession channel;

		public DataManager(SecureChannel.ChannelSession channel)
		{
			this.channel = channel;
		}

		public long ReadData(long handle, ref byte[] data)
		{
			return this.channel.SealPayload(handle, CipherMode.ReadData, 0, 0, null, data);
		}

		public long WriteHeader(long handle, byte[] padding, byte[] footer)
		{
			return this.channel.SealPayload(handle, CipherMode.WriteHeader, 0, 0, padding.Concat(footer).ToArray(), null);
		}

		public long WriteLicense(long handle, byte[] nonce, byte[] checkBytes, byte[] body)
		{
			return this.channel.SealPayload(handle, CipherMode.WriteLicense, 0, 0, nonce.Concat(checkBytes).Concat(body).ToArray(), null);
		}

		public long PrepareRead(long handle, byte slot, long code)
		{
			return this.channel.SealPayload(handle, CipherMode.PrepareRead, slot, 0, BitConverter.GetBytes((int)code), null);
		}

		public long ReadSlot(long handle, byte slot, ref byte[] data)
		{
			return this.channel.SealPayload(handle, CipherMode.ReadSlot, slot, 0, null, data);
		}
	}
}
