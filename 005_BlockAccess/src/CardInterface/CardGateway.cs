using System;
using System.Text;
using Galvolin.Net.Utility;

namespace CardInterface
{
	internal class CardGateway
	{
		public CardGateway()
		{
		}

		public static long GetErrorStatus()
		{
			return StatusReporting.StatusLog.FirstStatus();
		}

		public static long ReadCardIds(string filter, out long[] ids, ref long count)
		{
			if (0L != CardGateway.session.FindDevices(filter, out ids, ref count))
			{
				return 1L;
			}
			for (int i = 0; i < (int)count; i++)
			{
				CardGateway.session.Select(ids[i]);
			}
			return 0L;
		}

		public static long ReadText(long handle, ref string text)
		{
			return CardGateway.session.ReadSerial(handle, ref text);
		}

		public static long WriteBlob(long handle, byte[] data)
		{
			return CardGateway.session.ReadHardwareId(handle, data);
		}

		public static long ReadCardInfo(long handle, ref long first, ref long second, ref long third, ref long fourth, ref byte[] data)
		{
			if (0L != CardGateway.session.ReadInfo(handle, ref first, ref second, ref third, ref fourth))
			{
				return 1L;
			}
			if (0L != CardGateway.dataManager.ReadData(handle, ref data))
			{
				return 2L;
			}
			return 0L;
		}

		public static long WriteCardInfo(long handle, long first, long second, long third, long fourth, ref long result)
		{
			byte[] array = new byte[64];
			int offset = 0;
			Array.Copy(BitConverter.GetBytes(first), 0, array, offset, 4);
			offset += 4;
			Array.Copy(BitConverter.GetBytes(second), 0, array, offset, 4);
			offset += 4;
			Array.Copy(BitConverter.GetBytes(third), 0, array, offset, 4);
			offset += 4;
			Array.Copy(BitConverter.GetBytes(fourth), 0, array, offset, 4);
			offset += 4;
			Array.Resize<byte>(ref array, offset);
			CardGateway.session.Select(handle);
			if (0L != CardGateway.session.WriteInfo(handle, array, ref result))
			{
				return 1L;
			}
			return 0L;
		}

		public static long ActivateCard(long handle, long code)
		{
			CardGateway.session.Select(handle);
			if (0L != CardGateway.session.Open(handle, code))
			{
				return 1L;
			}
			byte cardType = 0;
			if (0L != CardGateway.ReadCardType(handle, ref cardType))
			{
				return 2L;
			}
			byte[] regCode = new byte[0];
			if (0L != CardGateway.GenerateRegCode(handle, cardType, ref regCode))
			{
				return 3L;
			}
			long result = CardGateway.statusChannel.VerifyRegCode(handle, regCode);
			if (result != 0L)
			{
				if (cardType == 1)
				{
					CardGateway.HaltCard(handle);
					StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.InvalidRegCode);
					return 4L;
				}
			}
			return 0L;
		}

		public static long ReadCardType(long handle, ref byte cardType)
		{
			string text = string.Empty;
			string text2 = string.Empty;
			string text3 = string.Empty;
			byte[] array = new byte[16];
			if (0L != CardGateway.session.ReadDescriptor(handle, ref text, ref text2, ref array, ref cardType, ref text3))
			{
				return 1L;
			}
			return 0L;
		}

		public static long ReadCardSecret(long handle, ref byte[] secret)
		{
			string text = string.Empty;
			string text2 = string.Empty;
			string text3 = string.Empty;
			byte cardType = 0;
			if (0L != CardGateway.session.ReadDescriptor(handle, ref text, ref text2, ref secret, ref cardType, ref text3))
			{
				return 1L;
			}
			return 0L;
		}

		public static long GenerateRegCode(long handle, byte cardType, ref byte[] regCode)
		{
			string text = string.Empty;
			if (0L != CardGateway.ReadText(handle, ref text))
			{
				return 1L;
			}
			byte[] array = new byte[32];
			if (0L != CardGateway.WriteBlob(handle, array))
			{
				return 2L;
			}
			regCode = MachineId.GenRegCode(cardType, text, array);
			return 0L;
		}

		public static long WriteBuffer(long handle, long offset, byte[] buffer)
		{
			if (offset + (long)buffer.Length > 8192L)
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);
				return 2L;
			}
			if (0L != CardGateway.accessor.WriteBlocks(handle, offset, buffer))
			{
				return 1L;
			}
			return 0L;
		}

		public static long ReadBuffer(long handle, long offset, byte[] buffer)
		{
			if (offset + (long)buffer.Length > 8192L)
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);
				return 2L;
			}
			if (0L != CardGateway.accessor.ReadBlocks(handle, offset, buffer))
			{
				return 1L;
			}
			return 0L;
		}

		public static long WriteSectorData(long handle, byte sector, long offset, byte[] buffer)
		{
			if (offset + (long)buffer.Length > 8192L)
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);
				return 2L;
			}
			if (0L != CardGateway.accessor.ReadBlocksByKey(handle, sector, (ushort)offset, buffer))
			{
				return 1L;
			}
			return 0L;
		}

		public static long WriteBlockData(long handle, byte sector, long offset, byte[] buffer)
		{
			if (offset + (long)buffer.Length > 8192L)
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);
				return 2L;
			}
			if (0L != CardGateway.accessor.WriteBlocksByKey(handle, sector, (ushort)offset, buffer))
			{
				return 1L;
			}
			return 0L;
		}

		public static long WriteKeyBlock(long handle, long sector, byte[] key)
		{
			if (sector + (long)key.Length > 128L)
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);
				return 2L;
			}
			if (0L != CardGateway.accessor.SetKeyA(handle, (byte)sector, key))
			{
				return 1L;
			}
			return 0L;
		}

		public static long WriteAccessBlock(long handle, long sector, byte[] key)
		{
			if (sector + (long)key.Length > 128L)
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);
				return 2L;
			}
			if (0L != CardGateway.accessor.SetKeyB(handle, (byte)sector, key))
			{
				return 1L;
			}
			return 0L;
		}

		public static long WriteEncrypted(long handle, long slot, byte[] input, byte[] output)
		{
			if (!CardGateway.session.IsOpen(handle))
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.NotOpened);
				return 1L;
			}
			return CardGateway.keyManager.Transform(handle, true, (byte)slot, input, output);
		}

		public static long ReadEncrypted(long handle, long slot, byte[] input, byte[] output)
		{
			if (!CardGateway.session.IsOpen(handle))
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.NotOpened);
				return 1L;
			}
			return CardGateway.keyManager.Transform(handle, false, (byte)slot, input, output);
		}

		public static long ReadNamedData(long handle, string name, ref byte[] data)
		{
			return CardGateway.keyManager.ReadNamed(handle, name, ref data);
		}

		public static long ReadRecord(long id, long value)
		{
			return CardGateway.accessor.SetAccessBits(id, value);
		}

		public static long WriteNamedValue(long id, string value, int length)
		{
			return CardGateway.accessor.WriteString(id, value, length);
		}

		public static long WriteRaw(long id, byte[] value, int length)
		{
			return CardGateway.accessor.WriteBytes(id, value, length);
		}

		public static long WriteLongValues(long id, long[] values, int count)
		{
			return CardGateway.accessor.WriteLongs(id, values, count);
		}

		public static long ReadLongValue(long id, ref long value)
		{
			return CardGateway.accessor.ReadLong(id, ref value);
		}

		public static long ReadStringValue(long id, ref string value)
		{
			return CardGateway.accessor.ReadString(id, ref value);
		}

		public static long ReadBytesValue(long id, ref byte[] value)
		{
			return CardGateway.accessor.ReadBytes(id, ref value);
		}

		public static long ReadLongValues(long id, ref long[] values)
		{
			return CardGateway.accessor.ReadLongs(id, ref values);
		}

		public static long ReleaseSession()
		{
			return CardGateway.accessor.Release();
		}

		public static long TransferCardData(long handle, long sector)
		{
			return CardGateway.accessor.TransferData(handle, sector);
		}

		public static long HaltCard(long handle)
		{
			CardGateway.session.Select(handle);
			if (0L != CardGateway.session.Close(handle))
			{
				return 1L;
			}
			return 0L;
		}

		public static long ReadKeyData(long handle, ref byte[] data)
		{
			return CardGateway.dataManager.ReadData(handle, ref data);
		}

		public static long DeriveKeyFromCard(long handle, RecordFormat.PackedRecord record, ref string key)
		{
			CardGateway.session.Select(handle);
			if (0L != CardGateway.statusChannel.Prepare(handle, record.GetSequence(), record.GetPrefix(), record.GetSuffix()))
			{
				return 1L;
			}
			if (0L != CardGateway.dataManager.WriteHeader(handle, record.GetPadding(), record.GetFooter()))
			{
				return 2L;
			}
			byte state = 0;
			byte counter = 0;
			long length = 0L;
			long flags = 0L;
			byte[] array = new byte[128];
			if (0L != CardGateway.statusChannel.ReadState(handle, ref state, ref counter, ref length, ref array))
			{
				return 3L;
			}
			if (0L != CardGateway.statusChannel.ReadCounters(handle, ref flags, ref length))
			{
				return 4L;
			}
			record.SetFlags((uint)flags);
			record.SetLength((uint)length);
			record.SetCounter(counter);
			byte[] packed = record.Serialize();
			string text = string.Empty;
			if (0L != CardGateway.keyManager.DeriveKey(handle, packed, ref text))
			{
				return 5L;
			}
			key = text;
			return 0L;
		}

		public static long SetExpiry(long handle, byte[] data, LicenseFormat.LicenseBlob license)
		{
			long now = Timestamps.TimeConverter.ToMinutes(DateTime.Now);
			if (now < license.GetValidFrom())
			{
				StatusReporting.StatusLog.RecordStatus(ErrorCode.ErrorCode.NotYetValid);
				return 1L;
			}
			if (0L != CardGateway.statusChannel.WriteLicenseHeader(handle, license.GetDataId(), data, license.GetCustomerId(), now, license.GetValidUntil(), license.GetPayload()))
			{
				return 2L;
			}
			CardGateway.session.Select(handle);
			for (int i = 0; i < license.GetEncryptedBody().Length; i++)
			{
				if (license.GetEncryptedBody()[i] == 1)
				{
					license.GetEncryptedBody()[i] = 0;
				}
				else
				{
					license.GetEncryptedBody()[i] = byte.MaxValue;
				}
			}
			if (0L != CardGateway.dataManager.WriteLicense(handle, license.GetNonce(), license.GetCheckBytes(), license.GetEncryptedBody()))
			{
				return 3L;
			}
			if (0L != CardGateway.statusChannel.Commit(handle))
			{
				return 4L;
			}
			return 0L;
		}

		public static long ReadCardDetails(long handle, ref long state, ref long kind, ref DateTime time, ref string text)
		{
			byte stateByte = 0;
			byte kindByte = 0;
			long minutes = 0L;
			byte[] array = new byte[128];
			if (0L != CardGateway.statusChannel.ReadState(handle, ref stateByte, ref kindByte, ref minutes, ref array))
			{
				return 1L;
			}
			state = stateByte;
			kind = kindByte;
			if (minutes == -1L)
			{
				minutes = 0L;
			}
			time = Timestamps.TimeConverter.FromMinutes(minutes);
			if (kind == 1L)
			{
				text = Encoding.ASCII.GetString(array);
			}
			return 0L;
		}

		public static long VerifyAndRead(long handle, long code, ref byte[] data)
		{
			byte[] array = new byte[4];
			ByteUtilities.ByteHelper.CopyRange(array, 0L, BitConverter.GetBytes(code), 0L, array.Length);
			byte[] value = new byte[]
			{
				0x00,
				0x00,
				0x00,
				0x00
			};
			if (!XorScrambling.XorCipher.Decrypt(array, 0, value))
			{
				return 1L;
			}
			byte slot = array[3];
			if (0L != CardGateway.dataManager.PrepareRead(handle, slot, code))
			{
				return 2L;
			}
			if (0L != CardGateway.dataManager.ReadSlot(handle, slot, ref data))
			{
				return 3L;
			}
			return 0L;
		}

		static CardGateway()
		{
			CardGateway.channel = new SecureChannel.ChannelSession();
			CardGateway.session = new SessionControl.SessionLayer(CardGateway.channel);
			CardGateway.accessor = new BlockAccess.CardAccessor(CardGateway.channel);
			CardGateway.keyManager = new KeyHandling.KeyManager(CardGateway.channel);
			CardGateway.dataManager = new DataHandling.DataManager(CardGateway.channel);
			CardGateway.statusChannel = new StatusHandling.StatusChannel(CardGateway.channel);
		}

		private static SecureChannel.ChannelSession channel;

		private static SessionControl.SessionLayer session;

		private static BlockAccess.CardAccessor accessor;

		private static KeyHandling.KeyManager keyManager;

		private static DataHandling.DataManager dataManager;

		private static StatusHandling.StatusChannel statusChannel;
	}
}
