using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using ByteUtilities;
using Checksums;
using Galvolin.Net.App;
using Galvolin.Net.Utility;
using StatusReporting;
using Xunit;
using Code = ErrorCode.ErrorCode;

// One class: StatusLog is shared by the whole library, so these run one after another.
public class BlockAccessTests
{
	[Fact]
	public void DongleCalls_OnStandIn_FindNoDongleAndEachAnswersAFailure()
	{
		StatusLog.RecordStatus(Code.Success);
		long[] handles;
		long count = 5;
		Assert.Equal(1L, GalvolinApp.GalvolinFind("FreePIPE For You", out handles, ref count));
		Assert.Equal(0L, count);
		Assert.Equal((long)Code.DeviceNotFound, CardInterface.CardGateway.GetErrorStatus());
		long handle = handles[0];
		string uid = "";
		long request = 0, total = 0, openCount = 0, state = 0;
		DateTime expire = DateTime.MinValue;
		byte[] storage = new byte[8191];
		Assert.Equal(1L, GalvolinApp.GalvolinGetUid(handle, ref uid));
		Assert.Equal(1L, GalvolinApp.GalvolinOpen(handle, 0, 0, 0, 0, ref request));
		Assert.Equal(1L, GalvolinApp.GalvolinVerify(handle, 6283));
		Assert.Equal(1L, GalvolinApp.GalvolinReadFileStorage(handle, 0, storage));
		Assert.Equal(1L, GalvolinApp.GalvolinGetStatus(handle, ref total, ref openCount, ref state, ref expire, new char[129], new byte[129]));
		Assert.Equal(1L, GalvolinApp.GalvolinClose(handle));
		Assert.Equal(0L, state);
		Assert.Equal(DateTime.MinValue, expire);
	}

	private static byte[] ValidBlob()
	{
		byte[] blob = new byte[376];
		BitConverter.GetBytes(1381257811).CopyTo(blob, 0);
		Encoding.ASCII.GetBytes(new string('K', 32)).CopyTo(blob, 8);
		BitConverter.GetBytes(Checksum.Compute(Checksum.ChecksumAlgorithm.Crc16, blob, 372)).CopyTo(blob, 372);
		return blob;
	}

	[Fact]
	public void LicenseBlob_Parse_AcceptsAValidBlob()
	{
		LicenseFormat.LicenseBlob blob = new LicenseFormat.LicenseBlob();
		Assert.Equal(0L, blob.Parse(ValidBlob()));
		Assert.Equal(new string('K', 32), blob.GetProductKey());
	}

	[Theory]
	[InlineData(255, -1, 1, (int)Code.InvalidLength)]
	[InlineData(376, 0, 1, (int)Code.InvalidSignature)]
	[InlineData(376, 100, 2, (int)Code.ChecksumMismatch)]
	public void LicenseBlob_Parse_RejectsShortForgedOrDamagedData(int length, int flip, long expected, int code)
	{
		byte[] data = ValidBlob().Take(length).ToArray();
		if (flip >= 0)
		{
			data[flip] ^= 1;
		}
		StatusLog.RecordStatus(Code.Success);
		Assert.Equal(expected, new LicenseFormat.LicenseBlob().Parse(data));
		Assert.Equal(code, StatusLog.FirstStatus());
	}

	[Fact]
	public void Checksum_GivesTheStandardCheckValues()
	{
		byte[] check = Encoding.ASCII.GetBytes("123456789");
		Assert.Equal(0xCBF43926U, Checksum.Compute(Checksum.ChecksumAlgorithm.Crc32, check, 9));
		Assert.Equal(0xBB3DU, Checksum.Compute(Checksum.ChecksumAlgorithm.Crc16, check, 9));
	}

	[Fact]
	public void PackedRecord_Serialize_LaysOutTheFieldsAndEndsWithTheirCrc32()
	{
		RecordFormat.PackedRecord record = new RecordFormat.PackedRecord(1, new string('P', 32), new byte[16], Enumerable.Repeat((byte)7, 32).ToArray(), new byte[128], "Pipe");
		record.SetPrefix(Enumerable.Repeat((byte)0xAA, 32).ToArray());
		byte[] bytes = record.Serialize();
		Assert.Equal(368, bytes.Length);
		Assert.Equal(0x52545251U, BitConverter.ToUInt32(bytes, 0));
		Assert.Equal(1U, BitConverter.ToUInt32(bytes, 4));
		Assert.Equal(new string('P', 32), Encoding.ASCII.GetString(bytes, 8, 32));
		Assert.Equal(7, bytes[56]);
		Assert.Equal(0xAA, bytes[88]);
		Assert.Equal("Pipe", Encoding.ASCII.GetString(bytes, 248, 4));
		Assert.Equal(Checksum.Compute(Checksum.ChecksumAlgorithm.Crc32, bytes, 364), BitConverter.ToUInt32(bytes, 364));
	}

	[Fact]
	public void XorCipher_DecryptUndoesEncrypt_AndRefusesTooShortData()
	{
		byte[] key = { 1, 2, 3, 4 };
		byte[] plain = Encoding.ASCII.GetBytes("slot and code");
		byte[] data = (byte[])plain.Clone();
		Assert.True(XorScrambling.XorCipher.Encrypt(data, 0, key));
		Assert.NotEqual(plain, data);
		Assert.True(XorScrambling.XorCipher.Decrypt(data, 0, key));
		Assert.Equal(plain, data);
		Assert.False(XorScrambling.XorCipher.Decrypt(new byte[1], 0, key));
	}

	[Fact]
	public void MachineId_GenRegCode_HashesKeyAndAppId_AndBindsTheMachineOnlyForCardType1()
	{
		string keyId = new string('U', 32);
		byte[] appId = Enumerable.Repeat((byte)3, 32).ToArray();
		byte[] hash = MD5.Create().ComputeHash(new byte[16].Concat(Encoding.ASCII.GetBytes(keyId)).Concat(appId).ToArray());
		byte[] code = MachineId.GenRegCode(0, keyId, appId);
		Assert.Equal(hash.Concat(new byte[16]), code);
		Assert.NotEqual(code, MachineId.GenRegCode(1, keyId, appId));
	}

	[Fact]
	public void FrameHeader_ToBytes_PutsTagCommandParamsLengthPayloadAndCount()
	{
		FrameHeaders.FrameHeader header = new FrameHeaders.FrameHeader(191, 7, 1, 2);
		header.SetPayload(new byte[] { 9, 8, 7 }, 16);
		Assert.Equal(new byte[] { 191, 7, 1, 2, 3, 0, 9, 8, 7, 16, 0 }, header.ToBytes());
	}

	[Fact]
	public void SecureEnvelope_EncodesASealedRequest_AndVerifiesOnlyTheReplyThatAnswersIt()
	{
		byte[] key = { 1, 2, 3, 4, 5, 6, 7, 8 };
		SecureEnvelopes.SecureEnvelope envelope = new SecureEnvelopes.SecureEnvelope();
		envelope.Initialize(201, 7, 1, 2, new byte[] { 9 }, 16);
		byte[] request = envelope.Encode(key);
		Assert.Equal(529, request.Length);
		Assert.Equal(201, request[0]);
		MacProviders.MacProvider.Unseal(request, key, new byte[8]);
		Assert.Equal(new byte[] { 191, 7, 1, 2, 1, 0, 9, 16, 0 }, request.Skip(1).Take(9));
		short crc = (short)Checksum.Compute(Checksum.ChecksumAlgorithm.Crc32, request, 527);
		Assert.Equal(new[] { ByteHelper.HighByte(crc), ByteHelper.LowByte(crc) }, request.Skip(527));

		short answer = (short)(((ByteHelper.MakeShort(request[525], request[526]) >> 1) + 201) & 0x7FFF);
		Assert.Equal(0L, envelope.Verify(Reply(201, answer, key)));
		Assert.NotEqual(0L, envelope.Verify(Reply(202, answer, key)));
	}

	private static HidTransfer.SecureHidDevice Reply(byte sessionId, short answer, byte[] key)
	{
		byte[] reply = new byte[529];
		reply[0] = sessionId;
		reply[1] = 0x90;
		reply[3] = ByteHelper.LowByte(answer);
		reply[4] = ByteHelper.HighByte(answer);
		short crc = (short)Checksum.Compute(Checksum.ChecksumAlgorithm.Crc32, reply, 527);
		reply[527] = ByteHelper.HighByte(crc);
		reply[528] = ByteHelper.LowByte(crc);
		MacProviders.MacProvider.Seal(reply, key, new byte[8]);
		HidTransfer.SecureHidDevice device = new HidTransfer.SecureHidDevice();
		Assert.Equal(0L, device.LoadImage(reply, key));
		Assert.False(device.IsActive());
		return device;
	}

	[Fact]
	public void StatusLog_KeepsTheFirstFailureUntilASuccessClearsIt()
	{
		StatusLog.RecordStatus(Code.Success);
		StatusLog.RecordStatus(Code.OutOfRange);
		StatusLog.RecordStatus(Code.NotOpened);
		Assert.Equal((long)Code.OutOfRange, StatusLog.FirstStatus());
		StatusLog.RecordStatus(Code.Success);
		Assert.Equal(0L, StatusLog.FirstStatus());
	}
}
