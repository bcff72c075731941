// Stand-in for the Windows SetupAPI/HID layer (setupapi.dll, hid.dll, and CreateFile to open a HID device): it enumerates no devices, ever (no dongle is attached), and opens none.
using System;
using System.Runtime.InteropServices;
using Microsoft.Win32.SafeHandles;

namespace NativeHid
{
	internal static class NativeMethods
	{
		internal struct DeviceInterfaceData
		{
			public int CbSize;
			public Guid InterfaceClassGuid;
			public int Flags;
			public IntPtr Reserved;
		}

		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
		internal struct DeviceInterfaceDetail
		{
			public int CbSize;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]
			public string DevicePath;
		}

		// The HID device interface class (HidD_GetHidGuid).
		internal static Guid HidGuid()
		{
			return new Guid("4D1E55B2-F16F-11CF-88CB-001111000030");
		}

		// An empty device information set: there is nothing to list.
		internal static IntPtr SetupDiGetClassDevs(ref Guid classGuid, string enumerator, IntPtr parent, uint flags)
		{
			return IntPtr.Zero;
		}

		// No interface at any index (ERROR_NO_MORE_ITEMS).
		internal static bool SetupDiEnumDeviceInterfaces(IntPtr deviceInfoSet, uint deviceInfo, ref Guid classGuid, uint index, ref DeviceInterfaceData interfaceData)
		{
			return false;
		}

		internal static bool SetupDiGetDeviceInterfaceDetail(IntPtr deviceInfoSet, ref DeviceInterfaceData interfaceData, IntPtr detail, uint size, ref uint required, IntPtr deviceInfo)
		{
			required = 0U;
			return false;
		}

		internal static bool SetupDiGetDeviceInterfaceDetail(IntPtr deviceInfoSet, ref DeviceInterfaceData interfaceData, ref DeviceInterfaceDetail detail, uint size, ref uint required, IntPtr deviceInfo)
		{
			required = 0U;
			return false;
		}

		internal static bool SetupDiDestroyDeviceInfoList(IntPtr deviceInfoSet)
		{
			return true;
		}

		// No device path can be opened: INVALID_HANDLE_VALUE.
		internal static SafeFileHandle CreateFile(string fileName, uint access, uint share, IntPtr security, uint creation, uint flags, IntPtr template)
		{
			return new SafeFileHandle(new IntPtr(-1), false);
		}
	}
}
