using System;
using System.Linq;
using Commands;

namespace StatusHandling
{
	// The licence state on the dongle: registration code, state and expiry, counters, and writing a licence.
	internal class StatusChannel
	{
		private SecureChannel.ChannelSession channel;

		public StatusChannel(SecureChannel.ChannelSession channel)
		{
			this.channel = channel;
		}

		public long VerifyRegCode(long handle, byte[] regCode)
		{
			return this.channel.SealPayload(handle, CipherMode.VerifyRegCode, 0, 0, regCode, null);
		}

		public long Prepare(long handle, long sequence, byte[] prefix, byte[] suffix)
		{
			return this.channel.SealPayload(handle, CipherMode.Prepare, (byte)sequence, 0, prefix.Concat(suffix).ToArray(), null);
		}

		// The reply: [0] state, [1] kind (or counter), [2..5] minutes since 1970 (-1: no expiry), [6..] text.
		public long ReadState(long handle, ref byte state, ref byte kind, ref long minutes, ref byte[] text)
		{
			byte[] array = new byte[6 + text.Length];
			if (0L != this.channel.SealPayload(handle, CipherMode.ReadState, 0, 0, null, array))
			{
				return 1L;
			}
			state = array[0];
			kind = array[1];
			minutes = BitConverter.ToInt32(array, 2);
			Array.Copy(array, 6, text, 0, text.Length);
			return 0L;
		}

		public long ReadCounters(long handle, ref long flags, ref long length)
		{
			byte[] array = new byte[8];
			if (0L != this.channel.SealPayload(handle, CipherMode.ReadCounters, 0, 0, null, array))
			{
				return 1L;
			}
			flags = BitConverter.ToUInt32(array, 0);
			length = BitConverter.ToUInt32(array, 4);
			return 0L;
		}

		public long WriteLicenseHeader(long handle, uint dataId, byte[] regCode, byte[] customerId, long nowMinutes, long validUntil, byte[] payload)
		{
			byte[] array = BitConverter.GetBytes(dataId).Concat(regCode).Concat(customerId).Concat(BitConverter.GetBytes((uint)nowMinutes)).Concat(BitConverter.GetBytes((uint)validUntil)).Concat(payload).ToArray();
			return this.channel.SealPayload(handle, CipherMode.WriteLicenseHeader, 0, 0, array, null);
		}

		public long Commit(long handle)
		{
			return this.channel.SealPayload(handle, CipherMode.Commit, 0, 0, null, null);
		}
	}
}
