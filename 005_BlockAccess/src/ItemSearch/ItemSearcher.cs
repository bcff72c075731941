using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using NativeHid;
using StatusReporting;

namespace ItemSearch
{
	internal class ItemSearcher
	{
		private List<ItemEntries.ItemEntry> items;

		public long SearchItems(uint p, uint q, out long[] r)
		{
			string text2 = string.Format(Integrity.IntegrityChecker.GetString(104), (object)p, (object)q);
			Guid zero = NativeMethods.HidGuid();
			IntPtr intPtr = NativeMethods.SetupDiGetClassDevs(ref zero, null, IntPtr.Zero, 18U);
			long result;
			try
			{
				this.CloseAll();
				this.items.Clear();
				NativeMethods.DeviceInterfaceData interfaceData = default(NativeMethods.DeviceInterfaceData);
				interfaceData.CbSize = Marshal.SizeOf(interfaceData);
				int num = 0;
				long tickCount = Environment.TickCount;
				while (NativeMethods.SetupDiEnumDeviceInterfaces(intPtr, 0U, ref zero, (uint)num, ref interfaceData))
				{
					string text3 = this.GetDevicePath(intPtr, ref interfaceData);
					if (text3.IndexOf(text2) >= 0)
					{
						ItemEntries.ItemEntry item = new ItemEntries.ItemEntry(text3, tickCount++);
						this.items.Add(item);
					}
					num++;
				}
				r = null;
				if (this.items.Count > 0)
				{
					r = new long[this.items.Count];
					int num2 = 0;
					foreach (ItemEntries.ItemEntry entry in this.items)
					{
						r[num2++] = entry.GetId();
					}
				}
				result = (long)this.items.Count;
			}
			catch (Exception innerException)
			{
				ApplicationException ex = new ApplicationException("等待设备事件发生时错误, ErrorCode:" + Marshal.GetLastWin32Error(), innerException);
				throw ex;
			}
			finally
			{
				NativeMethods.SetupDiDestroyDeviceInfoList(intPtr);
			}
			return result;
		}

		public void RemoveItem(long p)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				return;
			}
			entry.Close();
			this.items.Remove(entry);
		}

		public long CloseAll()
		{
			foreach (ItemEntries.ItemEntry entry in this.items)
			{
				entry.Close();
			}
			this.items.Clear();
			return 0L;
		}

		public long UpdateItem(long p, byte[] q, byte[] r, int s)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.HandleNotFound);
				return 1L;
			}
			if (0L != entry.Write(q, s))
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.WriteFailed);
				return 2L;
			}
			if (0L != entry.Read(r, s))
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.ReadFailed);
				return 3L;
			}
			StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);
			return 0L;
		}

		public long SetBounds(long p, int q, int r, int s, int t)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				return 1L;
			}
			entry.SetBounds(q, r, s, t);
			return 0L;
		}

		public long GetBounds(long p, ref int q, ref int r, ref int s, ref int t)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				return 1L;
			}
			entry.GetBounds(ref q, ref r, ref s, ref t);
			return 0L;
		}

		public long SetData(long p, byte[] q)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				return 1L;
			}
			entry.SetSessionKey(q);
			return 0L;
		}

		public byte[] GetData(long p)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry != null)
			{
				return entry.GetSessionKey();
			}
			return null;
		}

		public long SetMode(long p, SessionModes.AccessMode mode)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				return 1L;
			}
			entry.SetMode(mode);
			return 0L;
		}

		public long CheckLimit(long p, SessionModes.AccessMode q)
		{
			ItemEntries.ItemEntry entry = this.FindItem(p);
			if (entry == null)
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.HandleNotFound);
				return 1L;
			}
			if (q > entry.GetMode())
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.ModeNotAllowed);
				return 2L;
			}
			return 0L;
		}

		private string GetDevicePath(IntPtr deviceInfoSet, ref NativeMethods.DeviceInterfaceData interfaceData)
		{
			uint num = 0U;
			if (!NativeMethods.SetupDiGetDeviceInterfaceDetail(deviceInfoSet, ref interfaceData, IntPtr.Zero, 0U, ref num, IntPtr.Zero))
			{
				NativeMethods.DeviceInterfaceDetail detail = default(NativeMethods.DeviceInterfaceDetail);
				if (IntPtr.Size == 8)
				{
					detail.CbSize = 8;
				}
				else
				{
					detail.CbSize = 5;
				}
				if (NativeMethods.SetupDiGetDeviceInterfaceDetail(deviceInfoSet, ref interfaceData, ref detail, num, ref num, IntPtr.Zero))
				{
					return detail.DevicePath;
				}
			}
			return null;
		}

		private ItemEntries.ItemEntry FindItem(long p)
		{
			if (p == 0L)
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.InvalidHandle);
				return null;
			}
			ItemEntries.ItemEntry result;
			foreach (ItemEntries.ItemEntry entry in this.items)
			{
				if (entry.GetId() == p)
				{
					result = entry;
					return result;
				}
			}
			StatusLog.RecordStatus(ErrorCode.ErrorCode.HandleNotFound);
			result = null;
			return result;
		}

		public ItemSearcher()
		{
			this.items = new List<ItemEntries.ItemEntry>();
		}
	}
}
