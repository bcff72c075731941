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

		// handle id
		public long eXIgI6BlZ()
		{
			return this.id;
		}

		// close
		public void eBm08DRTJ()
		{
			if (this.stream != null)
			{
				this.stream.Dispose();
				this.stream = null;
			}
		}

		// write one request, from data[s]
		public long eSZqMPJOk(byte[] data, int s)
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
		public long esAsnyxrm(byte[] buffer, int s)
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

		// set bounds
		public void eGP59N0Ck(int first, int second, int third, int maximum)
		{
			this.first = first;
			this.second = second;
			this.third = third;
			this.maximum = maximum;
		}

		// get bounds
		public void eWCTEl84A(ref int first, ref int second, ref int third, ref int maximum)
		{
			first = this.first;
			second = this.second;
			third = this.third;
			maximum = this.maximum;
		}

		// set session key
		public void eXVHfVkyA(byte[] data)
		{
			this.sessionKey = data;
		}

		// session key; null until the handshake
		public byte[] eHY4mlqwg()
		{
			return this.sessionKey;
		}

		// set access mode
		public void e6JxvAEY5(SessionModes.AccessMode mode)
		{
			this.mode = mode;
		}

		// access mode
		public SessionModes.AccessMode eYgBhVfIt()
		{
			return this.mode;
		}
	}
}
