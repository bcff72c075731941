namespace Integrity
{
	// The code keeps some of its strings in a hidden table, looked up by offset. That table is not part of
	// this source, and it is not rebuilt or decoded here: every look-up gives no text.
	internal static class IntegrityChecker
	{
		internal static string GetString(int offset)
		{
			return string.Empty;
		}
	}
}
