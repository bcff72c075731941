namespace SessionModes
{
	// Ordered: a request needing a mode above the device's current one is refused (ItemSearcher.CheckLimit).
	internal enum AccessMode
	{
		Connected,
		Authenticated
	}
}
