using System;
using System.Collections.Generic;
using System.Text;
using ValueDescriptors;
using VariantBuffers;

namespace DataStore
{
	// Typed records by id, kept as byte buffers. A sector image holds them as: [0] record count, then per
	// record an 8-byte id, a 2-byte length and the bytes.
	internal class RecordStore
	{
		private SortedDictionary<long, IValueDescriptor> records;

		public RecordStore()
		{
			this.records = new SortedDictionary<long, IValueDescriptor>();
		}

		public long Serialize(ref byte[] data)
		{
			if (this.records.Count > byte.MaxValue)
			{
				return 1L;
			}
			int offset = 0;
			data[offset++] = (byte)this.records.Count;
			foreach (KeyValuePair<long, IValueDescriptor> record in this.records)
			{
				if (offset + 10 + record.Value.Size > data.Length)
				{
					return 2L;
				}
				Array.Copy(BitConverter.GetBytes(record.Key), 0, data, offset, 8);
				Array.Copy(BitConverter.GetBytes((short)record.Value.Size), 0, data, offset + 8, 2);
				Array.Copy(record.Value.GetBytes(), 0, data, offset + 10, record.Value.Size);
				offset += 10 + record.Value.Size;
			}
			return 0L;
		}

		public long Restore(byte[] data)
		{
			SortedDictionary<long, IValueDescriptor> restored = new SortedDictionary<long, IValueDescriptor>();
			int offset = 1;
			for (int i = 0; i < data[0]; i++)
			{
				if (offset + 10 > data.Length)
				{
					return 1L;
				}
				long id = BitConverter.ToInt64(data, offset);
				int size = BitConverter.ToInt16(data, offset + 8);
				offset += 10;
				if (size < 0 || offset + size > data.Length)
				{
					return 2L;
				}
				VariantBuffer value = new VariantBuffer(new byte[0], size);
				value.ReadInto(data, offset);
				restored[id] = value;
				offset += size;
			}
			this.records = restored;
			return 0L;
		}

		public long StoreLong(long id, long value)
		{
			this.records[id] = new VariantBuffer(BitConverter.GetBytes(value), 8);
			return 0L;
		}

		public long StoreString(long id, string value, int length)
		{
			this.records[id] = new VariantBuffer(Encoding.ASCII.GetBytes(value), length);
			return 0L;
		}

		public long StoreBytes(long id, byte[] value, int length)
		{
			this.records[id] = new VariantBuffer(value, length);
			return 0L;
		}

		public long StoreLongs(long id, long[] values, int count)
		{
			byte[] array = new byte[count * 8];
			for (int i = 0; i < count; i++)
			{
				Array.Copy(BitConverter.GetBytes(values[i]), 0, array, i * 8, 8);
			}
			this.records[id] = new VariantBuffer(array, array.Length);
			return 0L;
		}

		public long ReadLong(long id, ref long value)
		{
			IValueDescriptor record;
			if (!this.records.TryGetValue(id, out record) || record.Size < 8)
			{
				return 1L;
			}
			value = BitConverter.ToInt64(record.GetBytes(), 0);
			return 0L;
		}

		public long ReadString(long id, ref string value)
		{
			IValueDescriptor record;
			if (!this.records.TryGetValue(id, out record))
			{
				return 1L;
			}
			value = Encoding.ASCII.GetString(record.GetBytes()).TrimEnd('\0');
			return 0L;
		}

		public long ReadBytes(long id, ref byte[] value)
		{
			IValueDescriptor record;
			if (!this.records.TryGetValue(id, out record))
			{
				return 1L;
			}
			value = (byte[])record.GetBytes().Clone();
			return 0L;
		}

		public long ReadLongs(long id, ref long[] values)
		{
			IValueDescriptor record;
			if (!this.records.TryGetValue(id, out record))
			{
				return 1L;
			}
			values = new long[record.Size / 8];
			for (int i = 0; i < values.Length; i++)
			{
				values[i] = BitConverter.ToInt64(record.GetBytes(), i * 8);
			}
			return 0L;
		}

		public void ClearRecords()
		{
			this.records.Clear();
		}
	}
}
