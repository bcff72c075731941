namespace Commands
{
	// The command byte of a request frame (FrameHeader.command). The numbers the device expects are not
	// in the code, so the commands are simply counted here.
	internal enum CipherMode : byte
	{
		Authenticate = 1,
		ReadToken,
		ReadBounds,
		KeyA,
		KeyB,
		Transfer,
		Read,
		Write,
		Select,
		SelectDevice,
		ReadSerial,
		ReadHardwareId,
		ReadInfo,
		WriteInfo,
		Open,
		Close,
		ReadDescriptor,
		Encrypt,
		Decrypt,
		ReadNamed,
		DeriveKey,
		ReadData,
		WriteHeader,
		WriteLicense,
		PrepareRead,
		ReadSlot,
		VerifyRegCode,
		Prepare,
		ReadState,
		ReadCounters,
		WriteLicenseHeader,
		Commit
	}
}
