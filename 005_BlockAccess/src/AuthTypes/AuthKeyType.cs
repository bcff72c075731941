namespace AuthTypes
{
	// Which storage area a Select command opens; sent as P1.
	internal enum AuthKeyType : byte
	{
		Linear,
		Sector
	}
}
