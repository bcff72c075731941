/*
 * Reads and checks fixed-layout license records, keeps one named mutex shared across processes,
 * builds a machine hash and a registration code, and scrambles buffers with a chained XOR.
 * LicenseManager drives the flow. It pulls the product key, the card secret and other fields
 * through CardGateway and builds a registration code with MachineId.GenRegCode. It then either
 * hands a PackedRecord to the card to derive a license string, or parses a stored record with
 * LicenseBlob.Parse and checks it against the card. SingleInstanceGuard keeps its mutex in a
 * static field, so Acquire must run before WaitForOwnership and Release. Methods report their
 * outcome as long codes, where 0 means success.
 */
using System;
using System.Globalization;
using System.Management;
using System.Runtime.InteropServices;
using System.Security.AccessControl;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using global::ByteUtilities;
using global::StatusReporting;
using global::RecordFormat;
using global::LicenseFormat;
using global::Galvolin.Net.Utility;
using global::CardInterface;
using global::Checksums;
using global::Integrity;
namespace LicenseFormat
{
	/// <summary>
	/// Holds one parsed license record. The constructor sizes every array field and Parse fills
	/// them in a fixed order, so those array lengths define the byte layout.
	/// </summary>
	internal class LicenseBlob
	{
		private int magic;

		private uint signature;

		private uint version;

		private byte[] productKey;

		private uint dataId;

		private byte[] payload;

		private byte[] customerId;

		private uint validFrom;

		private uint validUntil;

		private byte[] nonce;

		private byte[] checkBytes;

		private byte[] encryptedBody;

		private byte[] hardwareHash;

		private uint reserved1;

		private uint reserved2;

		private byte[] reservedBytes;

		private uint checksum;

		/// <summary>
		/// Walks data front to back with a running offset. The fields are a 4-byte signature,
		/// version, 32-byte product key, data id, 128-byte payload, 8-byte customer id, two
		/// validity words, 8-byte nonce, 8-byte check bytes, 128-byte encrypted body, 16-byte
		/// hardware hash, two reserved words and 16 reserved bytes, which puts the checksum at
		/// offset 372. Returns 0 on success, 1 for a short buffer or wrong signature, and 2 for a
		/// checksum mismatch, logging a status in each failure case.
		/// </summary>
		public long Parse(byte[] data)
		{
			int offset = 0;
			if (data.Length < 256)
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.InvalidLength);
				return 1L;
			}
			this.signature = BitConverter.ToUInt32(data, 0);
			offset += 4;
			// Both sides are widened to long so the unsigned field and the signed magic compare by
			// value.
			if ((long)((ulong)this.signature) != (long)this.magic)
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.InvalidSignature);
				return 1L;
			}
			this.version = BitConverter.ToUInt32(data, offset);
			offset += 4;
			ByteHelper.CopyRange(this.productKey, 0L, data, offset, this.productKey.Length);
			offset += this.productKey.Length;
			this.dataId = BitConverter.ToUInt32(data, offset);
			offset += 4;
			ByteHelper.CopyRange(this.payload, 0L, data, offset, this.payload.Length);
			offset += this.payload.Length;
			ByteHelper.CopyRange(this.customerId, 0L, data, offset, this.customerId.Length);
			offset += this.customerId.Length;
			this.validFrom = BitConverter.ToUInt32(data, offset);
			offset += 4;
			this.validUntil = BitConverter.ToUInt32(data, offset);
			offset += 4;
			ByteHelper.CopyRange(this.nonce, 0L, data, offset, this.nonce.Length);
			offset += this.nonce.Length;
			ByteHelper.CopyRange(this.checkBytes, 0L, data, offset, this.checkBytes.Length);
			offset += this.checkBytes.Length;
			ByteHelper.CopyRange(this.encryptedBody, 0L, data, offset, this.encryptedBody.Length);
			offset += this.encryptedBody.Length;
			ByteHelper.CopyRange(this.hardwareHash, 0L, data, offset, this.hardwareHash.Length);
			offset += this.hardwareHash.Length;
			this.reserved1 = BitConverter.ToUInt32(data, offset);
			offset += 4;
			this.reserved2 = BitConverter.ToUInt32(data, offset);
			offset += 4;
			ByteHelper.CopyRange(this.reservedBytes, 0L, data, offset, this.reservedBytes.Length);
			offset += this.reservedBytes.Length;
			// The checksum is computed before the stored value is read, passing the offset reached
			// so far, 372, as its extent argument.
			uint expected = Checksum.Compute(Checksum.ChecksumAlgorithm.Crc16, data, offset);
			this.checksum = BitConverter.ToUInt32(data, offset);
			offset += 4;
			if ((uint)expected != this.checksum)
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.ChecksumMismatch);
				return 2L;
			}
			return 0L;
		}

		/// <summary>
		/// Decodes all 32 bytes, so zero padding stays in the string as '\0' characters and takes
		/// part in the comparison in ValidateLicense.
		/// </summary>
		public string GetProductKey()
		{
			return Encoding.ASCII.GetString(this.productKey);
		}

		public long GetVersion()
		{
			return (long)((ulong)this.version);
		}

		/// <summary>
		/// The array getters return the blob's own arrays, not copies, so a caller writing into
		/// them changes the parsed record.
		/// </summary>
		public byte[] GetCustomerId()
		{
			return this.customerId;
		}

		public uint GetDataId()
		{
			return this.dataId;
		}

		public byte[] GetPayload()
		{
			return this.payload;
		}

		public byte[] GetHardwareHash()
		{
			return this.hardwareHash;
		}

		public long GetValidFrom()
		{
			return (long)((ulong)this.validFrom);
		}

		public long GetValidUntil()
		{
			return (long)((ulong)this.validUntil);
		}

		public byte[] GetNonce()
		{
			return this.nonce;
		}

		public byte[] GetCheckBytes()
		{
			return this.checkBytes;
		}

		public byte[] GetEncryptedBody()
		{
			return this.encryptedBody;
		}

		/// <summary>
		/// Parse requires the magic value in the first four bytes. The reserved words start at
		/// 65535, but a successful Parse overwrites them.
		/// </summary>
		public LicenseBlob()
		{
			this.magic = 1381257811;
			this.productKey = new byte[32];
			this.payload = new byte[128];
			this.customerId = new byte[8];
			this.nonce = new byte[8];
			this.checkBytes = new byte[8];
			this.encryptedBody = new byte[128];
			this.hardwareHash = new byte[16];
			this.reserved1 = 65535U;
			this.reserved2 = 65535U;
			this.reservedBytes = new byte[16];
		}
	}
}
namespace LicenseModel
{
	/// <summary>
	/// Plain holder of four integer limits with no checks; the setters accept any value, negatives
	/// included.
	/// </summary>
	internal class LicenseLimits
	{
		private int userLimit;

		private int deviceLimit;

		private int featureFlags;

		private int trialDays;

		public int GetUserLimit()
		{
			return this.userLimit;
		}

		public void SetUserLimit(int value)
		{
			this.userLimit = value;
		}

		public int GetDeviceLimit()
		{
			return this.deviceLimit;
		}

		public void SetDeviceLimit(int value)
		{
			this.deviceLimit = value;
		}

		public int GetFeatureFlags()
		{
			return this.featureFlags;
		}

		public void SetFeatureFlags(int value)
		{
			this.featureFlags = value;
		}

		public int GetTrialDays()
		{
			return this.trialDays;
		}

		public void SetTrialDays(int value)
		{
			this.trialDays = value;
		}
	}
}
namespace SingleInstance
{
	/// <summary>
	/// All three methods share the mutex field, and only Acquire assigns it, so Acquire has to be
	/// called first.
	/// </summary>
	internal static class SingleInstanceGuard
	{
		private const int WaitTimeout = 2000;

		private const string MutexName = "Global\\DFE18765-45C6-4c87-942C-01FFCE04732F";

		private static Mutex mutex;

		internal static long Acquire()
		{
			bool doesNotExist = false;
			bool unauthorized = false;
			bool createdNew;
			try
			{
				// Tries a plain open first. The two flags record which failure occurred, so that
				// creation and permission repair run outside the catch blocks.
				SingleInstanceGuard.mutex = Mutex.OpenExisting(IntegrityChecker.GetString(244));
			}
			catch (WaitHandleCannotBeOpenedException)
			{
				doesNotExist = true;
			}
			catch (UnauthorizedAccessException)
			{
				unauthorized = true;
			}
			if (doesNotExist)
			{
				string user = Environment.UserDomainName + IntegrityChecker.GetString(334) + Environment.UserName;
				MutexSecurity mutexSecurity = new MutexSecurity();
				// The new mutex denies the current user Modify and Synchronize but allows reading
				// and changing its permissions. A later plain open by the same user is therefore
				// refused and goes to the unauthorized branch, which rewrites the permissions
				// before using the mutex.
				MutexAccessRule rule = new MutexAccessRule(user, MutexRights.Modify | MutexRights.Synchronize, AccessControlType.Deny);
				mutexSecurity.AddAccessRule(rule);
				rule = new MutexAccessRule(user, MutexRights.ReadPermissions | MutexRights.ChangePermissions, AccessControlType.Allow);
				mutexSecurity.AddAccessRule(rule);
				// initiallyOwned is true, so a newly created mutex is already owned by this
				// thread. createdNew false means the name already existed when this call ran.
				SingleInstanceGuard.mutex = new Mutex(true, IntegrityChecker.GetString(340), out createdNew, mutexSecurity);
				if (!createdNew)
				{
					throw new ApplicationException(IntegrityChecker.GetString(430));
				}
			}
			else if (unauthorized)
			{
				try
				{
					// Opens with only the permission rights the creator allowed, swaps the deny
					// rule for an allow rule for the same user, writes the permissions back, and
					// reopens with default rights.
					SingleInstanceGuard.mutex = Mutex.OpenExisting(IntegrityChecker.GetString(480), MutexRights.ReadPermissions | MutexRights.ChangePermissions);
					MutexSecurity accessControl = SingleInstanceGuard.mutex.GetAccessControl();
					string user2 = Environment.UserDomainName + IntegrityChecker.GetString(570) + Environment.UserName;
					MutexAccessRule rule2 = new MutexAccessRule(user2, MutexRights.Modify | MutexRights.Synchronize, AccessControlType.Deny);
					accessControl.RemoveAccessRule(rule2);
					rule2 = new MutexAccessRule(user2, MutexRights.Modify | MutexRights.Synchronize, AccessControlType.Allow);
					accessControl.AddAccessRule(rule2);
					SingleInstanceGuard.mutex.SetAccessControl(accessControl);
					SingleInstanceGuard.mutex = Mutex.OpenExisting(IntegrityChecker.GetString(576));
				}
				catch (UnauthorizedAccessException innerException)
				{
					// A second refusal is wrapped in ApplicationException, with the original kept
					// as the inner exception.
					throw new ApplicationException(IntegrityChecker.GetString(666), innerException);
				}
			}
			// Every path that does not throw returns 0. When the first open succeeds, the mutex is
			// already set and no permission work is done.
			return 0L;
		}

		/// <summary>
		/// Waits up to 2000 ms. Returns 1 on timeout and 2 when WaitOne throws, for example
		/// AbandonedMutexException when a previous owner exited without releasing.
		/// </summary>
		internal static long WaitForOwnership()
		{
			try
			{
				if (!SingleInstanceGuard.mutex.WaitOne(WaitTimeout, true))
				{
					return 1L;
				}
			}
			catch (Exception)
			{
				return 2L;
			}
			return 0L;
		}

		/// <summary>
		/// ReleaseMutex throws when the calling thread does not own the mutex; that case and any
		/// other exception are reported as 1.
		/// </summary>
		internal static long Release()
		{
			try
			{
				SingleInstanceGuard.mutex.ReleaseMutex();
			}
			catch (Exception)
			{
				return 1L;
			}
			return 0L;
		}
	}
}
namespace Galvolin.Net.Utility
{
	[ClassInterface(ClassInterfaceType.AutoDispatch)]
	[ProgId("GalvolinNet.MachineId")]
	[Guid("59E4F261-C34F-4012-898A-324FBBDD8DBD")]
	[ComVisible(true)]
	public class MachineId
	{
		[ComVisible(true)]
		public static byte[] GetMachineId()
		{
			byte[] addressBytes = MachineId.GetAdapterAddressBytes();
			MD5 md = MD5.Create();
			byte[] result = md.ComputeHash(addressBytes);
			return result;
		}

		/// <summary>
		/// Queries WMI and keeps the trimmed value of each object whose two checked properties are
		/// non-null. It skips empty values, values whose description contains a filter string and
		/// values already collected, and joins the rest with a separator string. The joined text is
		/// then split on ':' and each non-blank piece is parsed as a hex byte.
		/// </summary>
		private static byte[] GetAdapterAddressBytes()
		{
			byte[] result;
			try
			{
				ManagementObjectSearcher searcher = new ManagementObjectSearcher(IntegrityChecker.GetString(832));
				string addresses = string.Empty;
				foreach (ManagementObject managementObject in searcher.Get())
				{
					if (managementObject[IntegrityChecker.GetString(930)] != null && managementObject[IntegrityChecker.GetString(954)] != null)
					{
						string address = managementObject[IntegrityChecker.GetString(972)].ToString().Trim();
						string description = managementObject[IntegrityChecker.GetString(996)].ToString().Trim();
						if (address.Length != 0 && description.IndexOf(IntegrityChecker.GetString(1014)) == -1 && addresses.IndexOf(address) == -1)
						{
							addresses = addresses + address + IntegrityChecker.GetString(1034);
						}
					}
				}
				char[] separators = new char[1];
				separators[0] = ':';
				string[] parts = addresses.Split(separators);
				// The array is sized by the number of pieces, blank ones included, so it can end
				// with unfilled zero bytes that still go into the hash.
				byte[] bytes = new byte[parts.Length];
				int count = 0;
				foreach (string part in parts)
				{
					if (part.Trim().Length > 0)
					{
						// A piece that is not valid hex throws and lands in the catch below.
						bytes[count++] = byte.Parse(part, NumberStyles.HexNumber);
					}
				}
				result = bytes;
			}
			catch
			{
				// Any failure yields 64 zero bytes instead of an exception.
				result = new byte[64];
			}
			return result;
		}

		[ComVisible(true)]
		public static byte[] GenRegCode(byte bindMachine, string keyId, byte[] appId)
		{
			byte[] buffer = new byte[512];
			int length = 0;
			byte[] machine = new byte[16];
			// Only a bindMachine of 1 pulls the machine hash. Any other value leaves 16 zero bytes
			// in its place, so the code does not depend on the machine.
			if (bindMachine == 1)
			{
				machine = MachineId.GetMachineId();
			}
			ByteHelper.CopyRange(buffer, 0L, machine, 0L, machine.Length);
			length += machine.Length;
			byte[] key = new byte[32];
			ByteHelper.CopyRange(key, 0L, Encoding.ASCII.GetBytes(keyId), 0L, key.Length);
			ByteHelper.CopyRange(buffer, (long)length, key, 0L, key.Length);
			// The position advances by the key id's character count, so the app id starts right
			// after those characters. With a 10-character key id and a 32-byte app id, the hashed
			// buffer is 16 + 10 + 32 = 58 bytes.
			length += keyId.Length;
			ByteHelper.CopyRange(buffer, (long)length, appId, 0L, appId.Length);
			length += appId.Length;
			// Trimming to the used length keeps the rest of the 512-byte buffer out of the hash.
			Array.Resize<byte>(ref buffer, length);
			MD5 md = MD5.Create();
			byte[] hash = md.ComputeHash(buffer);
			byte[] regCode = new byte[32];
			ByteHelper.CopyRange(regCode, 0L, hash, 0L, hash.Length);
			return regCode;
		}
	}
}
namespace LicenseManagement
{
	[ClassInterface(ClassInterfaceType.AutoDispatch)]
	[Guid("BCC35677-B8C7-42C0-8980-96117DCF4F8E")]
	[ComVisible(true)]
	[ProgId("GalvolinNet.DevTool")]
	internal class LicenseManager
	{
		[ComVisible(true)]
		public static long GenerateLicense(long cardHandle, string licenseName, ref string license)
		{
			byte cardType = 0;
			if (0L != CardGateway.ReadCardType(cardHandle, ref cardType))
			{
				return 2L;
			}
			string productKey = string.Empty;
			if (0L != CardGateway.ReadText(cardHandle, ref productKey))
			{
				return 1L;
			}
			byte[] appId = new byte[32];
			if (0L != CardGateway.WriteBlob(cardHandle, appId))
			{
				return 2L;
			}
			byte[] keyData = new byte[128];
			if (0L != CardGateway.ReadKeyData(cardHandle, ref keyData))
			{
				return 3L;
			}
			byte[] secret = new byte[16];
			if (0L != CardGateway.ReadCardSecret(cardHandle, ref secret))
			{
				return 4L;
			}
			PackedRecord record = new PackedRecord(cardType, productKey, secret, appId, keyData, licenseName);
			record.SetPrefix(MachineId.GenRegCode(cardType, productKey, appId));
			string derived = string.Empty;
			if (0L != CardGateway.DeriveKeyFromCard(cardHandle, record, ref derived))
			{
				return 5L;
			}
			license = derived;
			return 0L;
		}

		[ComVisible(true)]
		public static long ValidateLicense(long cardHandle, string licenseName)
		{
			byte[] data = new byte[512];
			CardGateway.ReadNamedData(cardHandle, licenseName, ref data);
			LicenseBlob blob = new LicenseBlob();
			if (0L != blob.Parse(data))
			{
				return 1L;
			}
			string productKey = string.Empty;
			if (0L != CardGateway.ReadText(cardHandle, ref productKey))
			{
				return 1L;
			}
			if (productKey != blob.GetProductKey())
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.ProductKeyMismatch);
				return 2L;
			}
			byte[] appId = new byte[32];
			if (0L != CardGateway.WriteBlob(cardHandle, appId))
			{
				return 2L;
			}
			byte[] secret = new byte[16];
			if (0L != CardGateway.ReadCardSecret(cardHandle, ref secret))
			{
				return 4L;
			}
			// A non-zero result from CompareBytes counts as a mismatch.
			if (0L != ByteHelper.CompareBytes(secret, blob.GetHardwareHash()))
			{
				StatusLog.RecordStatus(ErrorCode.ErrorCode.HardwareMismatch);
				return 5L;
			}
			// The version is cut to its low byte to serve as the bind flag, so version 1 and
			// version 257 both bind to the machine hash.
			byte[] regCode = MachineId.GenRegCode((byte)blob.GetVersion(), productKey, appId);
			if (0L != CardGateway.SetExpiry(cardHandle, regCode, blob))
			{
				return 6L;
			}
			return 0L;
		}

		[ComVisible(true)]
		public static long ReadLicenseInfo(long cardHandle, ref long first, ref long second, ref DateTime date, ref string text)
		{
			// CardGateway receives second before first, so its first numeric output lands in
			// second.
			if (0L != CardGateway.ReadCardDetails(cardHandle, ref second, ref first, ref date, ref text))
			{
				return 1L;
			}
			return 0L;
		}
	}
}
namespace XorScrambling
{
	/// <summary>
	/// Scrambles bytes in place with a repeating 4-byte key, chained to the previous ciphertext
	/// byte and starting from seed 189. Decrypt undoes Encrypt given the same key and offset.
	/// </summary>
	internal class XorCipher
	{
		internal const byte SeedByte = 189;

		internal const int KeyLength = 4;

		/// <summary>
		/// Bytes before offset are left alone. data needs at least offset + 2 bytes, or nothing
		/// changes and false is returned, and key needs at least four bytes. For example, plaintext
		/// 0x00 with key byte 0x00 gives a first output of 0xBD, which then feeds the next byte's
		/// XOR.
		/// </summary>
		internal static bool Encrypt(byte[] data, int offset, byte[] key)
		{
			byte keyByte = 0;
			byte previous = SeedByte;
			if (data.Length < 2 + offset)
			{
				return false;
			}
			for (int i = 0; i < data.Length - offset; i++)
			{
				keyByte = key[i % KeyLength];
				data[i + offset] = (byte)(data[i + offset] ^ keyByte ^ previous);
				previous = data[i + offset];
			}
			return true;
		}

		internal static bool Decrypt(byte[] data, int offset, byte[] key)
		{
			byte previous = SeedByte;
			if (data.Length < 2 + offset)
			{
				return false;
			}
			for (int i = 0; i < data.Length - offset; i++)
			{
				// The ciphertext byte is saved before it is overwritten, because the chain runs on
				// ciphertext, not on recovered plaintext.
				byte cipherByte = data[i + offset];
				data[i + offset] = (byte)(data[i + offset] ^ key[i % KeyLength] ^ previous);
				previous = cipherByte;
			}
			return true;
		}
	}
}
