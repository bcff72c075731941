using System;
using System.Text;
using ByteUtilities;
using Commands;
using LicenseGuard;
using SessionModes;

namespace SessionControl
{
	// Finding, opening and closing a dongle, and reading who it is.
	internal class SessionLayer
	{
		private SecureChannel.ChannelSession channel;

		public SessionLayer(SecureChannel.ChannelSession channel)
		{
			this.channel = channel;
		}

		public long FindDevices(string filter, out long[] ids, ref long count)
		{
			return this.channel.CollectMatches(KeyGuard.PrimaryCode, KeyGuard.SecondaryCode, ByteHelper.StringToBytes(filter), out ids, ref count);
		}

		public long Select(long handle)
		{
			return this.channel.SealPayload(handle, CipherMode.SelectDevice, 0, 0, null, null);
		}

		public long ReadSerial(long handle, ref string text)
		{
			byte[] array = new byte[KeyGuard.HashLength];
			if (0L != this.channel.SealPayload(handle, CipherMode.ReadSerial, 0, 0, null, array))
			{
				return 1L;
			}
			text = Encoding.ASCII.GetString(array);
			return 0L;
		}

		public long ReadHardwareId(long handle, byte[] data)
		{
			return this.channel.SealPayload(handle, CipherMode.ReadHardwareId, 0, 0, null, data);
		}

		public long ReadInfo(long handle, ref long first, ref long second, ref long third, ref long fourth)
		{
			byte[] array = new byte[16];
			if (0L != this.channel.SealPayload(handle, CipherMode.ReadInfo, 0, 0, null, array))
			{
				return 1L;
			}
			first = BitConverter.ToInt32(array, 0);
			second = BitConverter.ToInt32(array, 4);
			third = BitConverter.ToInt32(array, 8);
			fourth = BitConverter.ToInt32(array, 12);
			return 0L;
		}

		// Sends the user values; the device answers with a challenge for Open.
		public long WriteInfo(long handle, byte[] data, ref long result)
		{
			byte[] array = new byte[4];
			if (0L != this.channel.SealPayload(handle, CipherMode.WriteInfo, 0, 0, data, array))
			{
				return 1L;
			}
			result = BitConverter.ToInt32(array, 0);
			return 0L;
		}

		// Sends the answer to the challenge; once the device takes it, the handle is authenticated.
		public long Open(long handle, long code)
		{
			if (0L != this.channel.SealPayload(handle, CipherMode.Open, 0, 0, BitConverter.GetBytes(code), null))
			{
				return 1L;
			}
			return this.channel.ReadEntry(handle, AccessMode.Authenticated);
		}

		public long ReadDescriptor(long handle, ref string first, ref string second, ref byte[] secret, ref byte cardType, ref string third)
		{
			byte[] array = new byte[113];
			if (0L != this.channel.SealPayload(handle, CipherMode.ReadDescriptor, 0, 0, null, array))
			{
				return 1L;
			}
			first = Encoding.ASCII.GetString(array, 0, 32).TrimEnd('\0');
			second = Encoding.ASCII.GetString(array, 32, 32).TrimEnd('\0');
			secret = new byte[16];
			Array.Copy(array, 64, secret, 0, 16);
			cardType = array[80];
			third = Encoding.ASCII.GetString(array, 81, 32).TrimEnd('\0');
			return 0L;
		}

		public bool IsOpen(long handle)
		{
			return this.channel.WriteEntry(handle, AccessMode.Authenticated) == 0L;
		}

		public long Close(long handle)
		{
			this.channel.ReadEntry(handle, AccessMode.Connected);
			if (0L != this.channel.SealPayload(handle, CipherMode.Close, 0, 0, null, null))
			{
				return 1L;
			}
			return 0L;
		}
	}
}
