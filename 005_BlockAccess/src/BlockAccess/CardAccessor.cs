using System;

namespace BlockAccess
{
	internal class CardAccessor
	{
		private const int PageSize = 512;

		private SecureChannel.ChannelSession channel;

		private DataStore.RecordStore store;

		public CardAccessor(SecureChannel.ChannelSession session)
		{
			this.channel = session;
			this.store = new DataStore.RecordStore();
		}

		public long SetKeyA(long handle, byte sector, byte[] key)
		{
			long result = 0L;
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckSecondIndex(handle, key.Length))
			{
				return 2L;
			}
			result = this.channel.SealPayload(handle, Commands.CipherMode.KeyA, sector, 0, null, key);
			if (result != 0L)
			{
				return 2L;
			}
			return result;
		}

		public long SetKeyB(long handle, byte sector, byte[] key)
		{
			long result = 0L;
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckSecondIndex(handle, key.Length))
			{
				return 2L;
			}
			result = this.channel.SealPayload(handle, Commands.CipherMode.KeyB, sector, 0, key, null);
			if (result != 0L)
			{
				return 2L;
			}
			return result;
		}

		public long ReadBlocks(long handle, long offset, byte[] buffer)
		{
			long length = (long)buffer.Length;
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckFirstIndex(handle, offset + length))
			{
				return 1L;
			}
			if (0L != this.SelectArea(handle, AuthTypes.AuthKeyType.Linear, 0))
			{
				return 2L;
			}
			return this.ReadChunked(handle, offset, buffer);
		}

		public long WriteBlocks(long handle, long offset, byte[] buffer)
		{
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			long length = (long)buffer.Length;
			if (0L != this.channel.CheckFirstIndex(handle, offset + length))
			{
				return 1L;
			}
			if (0L != this.SelectArea(handle, AuthTypes.AuthKeyType.Linear, 0))
			{
				return 2L;
			}
			return this.WriteChunked(handle, offset, buffer);
		}

		public long ReadBlocksByKey(long handle, byte sector, ushort offset, byte[] buffer)
		{
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckMaxIndex(handle, sector))
			{
				return 2L;
			}
			if (0L != this.SelectArea(handle, AuthTypes.AuthKeyType.Sector, sector))
			{
				return 3L;
			}
			return this.ReadChunked(handle, offset, buffer);
		}

		public long WriteBlocksByKey(long handle, byte sector, ushort offset, byte[] buffer)
		{
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckMaxIndex(handle, sector))
			{
				return 2L;
			}
			if (0L != this.SelectArea(handle, AuthTypes.AuthKeyType.Sector, sector))
			{
				return 3L;
			}
			return this.WriteChunked(handle, offset, buffer);
		}

		public long TransferData(long handle, long sector)
		{
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckMaxIndex(handle, sector))
			{
				return 2L;
			}
			if (0L != this.SelectArea(handle, AuthTypes.AuthKeyType.Sector, (byte)sector))
			{
				return 3L;
			}
			byte[] data = new byte[256];
			if (0L != this.store.Serialize(ref data))
			{
				return 4L;
			}
			if (0L != this.WriteSectorTrailer(handle, sector, data))
			{
				return 5L;
			}
			if (0L != this.store.Restore(data))
			{
				return 6L;
			}
			return 0L;
		}

		public long SetAccessBits(long id, long value)
		{
			return this.store.StoreLong(id, value);
		}

		public long WriteString(long id, string value, int length)
		{
			return this.store.StoreString(id, value, length);
		}

		public long WriteBytes(long id, byte[] value, int length)
		{
			return this.store.StoreBytes(id, value, length);
		}

		public long WriteLongs(long id, long[] values, int count)
		{
			return this.store.StoreLongs(id, values, count);
		}

		public long ReadLong(long id, ref long value)
		{
			return this.store.ReadLong(id, ref value);
		}

		public long ReadString(long id, ref string value)
		{
			return this.store.ReadString(id, ref value);
		}

		public long ReadBytes(long id, ref byte[] value)
		{
			return this.store.ReadBytes(id, ref value);
		}

		public long ReadLongs(long id, ref long[] values)
		{
			return this.store.ReadLongs(id, ref values);
		}

		public long Release()
		{
			this.store.ClearRecords();
			return 0L;
		}

		public long WriteSectorTrailer(long handle, long sector, byte[] data)
		{
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			if (0L != this.channel.CheckMaxIndex(handle, sector))
			{
				return 2L;
			}
			if (0L != this.SelectArea(handle, AuthTypes.AuthKeyType.Sector, (byte)sector))
			{
				return 3L;
			}
			long result = this.channel.SealPayload(handle, Commands.CipherMode.Transfer, (byte)sector, 0, data, data);
			if (result != 0L)
			{
				return 2L;
			}
			return 0L;
		}

		private long ReadChunked(long handle, long offset, byte[] buffer)
		{
			long length = (long)buffer.Length;
			long pages = length / 512L;
			long rest = length % 512L;
			long page = 0L;
			long result = 0L;
			byte[] array = new byte[CardAccessor.PageSize];
			for (page = 0L; page < pages; page += 1L)
			{
				if (0L != this.ReadPage(handle, (short)(offset + page * 512L), array))
				{
					result = 2L;
					return result;
				}
				Array.Copy(array, 0L, buffer, page * 512L, 512L);
			}
			if (rest > 0L)
			{
				Array.Resize<byte>(ref array, (int)rest);
				if (0L != this.ReadPage(handle, (short)(offset + page * 512L), array))
				{
					result = 3L;
				}
				else
				{
					Array.Copy(array, 0L, buffer, page * 512L, rest);
				}
			}
			return result;
		}

		private long WriteChunked(long handle, long offset, byte[] buffer)
		{
			long length = (long)buffer.Length;
			long pages = length / 512L;
			long rest = length % 512L;
			long page = 0L;
			long result = 0L;
			byte[] array = new byte[CardAccessor.PageSize];
			for (page = 0L; page < pages; page += 1L)
			{
				Array.Copy(buffer, page * 512L, array, 0L, 512L);
				if (0L != this.WritePage(handle, (short)(offset + page * 512L), array))
				{
					result = 2L;
					return result;
				}
			}
			if (rest > 0L)
			{
				Array.Copy(buffer, page * 512L, array, 0L, rest);
				Array.Resize<byte>(ref array, (int)rest);
				if (0L != this.WritePage(handle, (short)(offset + page * 512L), array))
				{
					result = 3L;
				}
			}
			return result;
		}

		private long ReadPage(long handle, short address, byte[] buffer)
		{
			long result = 0L;
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			result = this.channel.SealPayload(handle, Commands.CipherMode.Read, ByteUtilities.ByteHelper.HighByte(address), ByteUtilities.ByteHelper.LowByte(address), null, buffer);
			if (result != 0L)
			{
				return 2L;
			}
			return result;
		}

		private long WritePage(long handle, short address, byte[] buffer)
		{
			long result = 0L;
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Authenticated))
			{
				return 1L;
			}
			result = this.channel.SealPayload(handle, Commands.CipherMode.Write, ByteUtilities.ByteHelper.HighByte(address), ByteUtilities.ByteHelper.LowByte(address), buffer, null);
			if (result != 0L)
			{
				return 2L;
			}
			return result;
		}

		private long SelectArea(long handle, AuthTypes.AuthKeyType keyType, byte sector)
		{
			long result = 0L;
			if (0L != this.channel.WriteEntry(handle, SessionModes.AccessMode.Connected))
			{
				return 1L;
			}
			result = this.channel.SealPayload(handle, Commands.CipherMode.Select, (byte)keyType, sector, null, null);
			if (result != 0L)
			{
				return 2L;
			}
			return result;
		}
	}
}
