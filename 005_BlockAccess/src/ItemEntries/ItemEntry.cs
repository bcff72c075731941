using System;
using System.IO;
using Microsoft.Win32.SafeHandles;
using NativeHid;

namespace ItemEntries
{
	// One opened HID device: its handle id, the report stream, the bounds and session key read from it,
	// and the access mode reached on it.
	internal class ItemEntry
	{
		private long id;

		private FileStream stream;

		private int first;

		private int second;

		private int third;

		private int maximum;

		private byte[] sessionKey;

		private SessionModes.AccessMode mode;

		public ItemEntry(string devicePath, long id)
		{
			this.id = id;
			this.mode = SessionModes.AccessMode.Connected;
			SafeFileHandle handle = NativeMethods.CreateFile(devicePath, 0xC0000000U, 3U, IntPtr.Zero, 3U, 0U, IntPtr.Zero);
			if (!handle.IsInvalid)
			{
				this.stream = new FileStream(handle, FileAccess.ReadWrite, 1);
			}
		}

		public long GetId()
		{
			return this.id;
		}

		public void Close()
		{
			if (this.stream != null)
			{
				this.stream.Dispose();
				this.stream = null;
			}
		}

		// write one request, from data[s]
		public long Write(byte[] data, int s)
		{
			if (this.stream == null)
			{
				return 1L;
			}
			try
			{
				this.stream.Write(data, s, data.Length - s);
				this.stream.Flush();
			}
			catch (IOException)
			{
				return 2L;
			}
			return 0L;
		}

		// read one reply, into buffer[s]
		public long Read(byte[] buffer, int s)
		{
			if (this.stream == null)
			{
				return 1L;
			}
			try
			{
				if (this.stream.Read(buffer, s, buffer.Length - s) < buffer.Length - s)
				{
					return 3L;
				}
			}
			catch (IOException)
			{
				return 2L;
			}
			return 0L;
		}

		public void SetBounds(int first, int second, int third, int maximum)
		{
			this.first = first;
			this.second = second;
			this.third = third;
			this.maximum = maximum;
		}

		public void GetBounds(ref int first, ref int second, ref int third, ref int maximum)
		{
			first = this.first;
			second = this.second;
			third = this.third;
			maximum = this.maximum;
		}

		public void SetSessionKey(byte[] data)
		{
			this.sessionKey = data;
		}

		// null until the handshake
		public byte[] GetSessionKey()
		{
			return this.sessionKey;
		}

		public void SetMode(SessionModes.AccessMode mode)
		{
			this.mode = mode;
		}

		public SessionModes.AccessMode GetMode()
		{
			return this.mode;
		}
	}
}
