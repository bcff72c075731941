namespace RenderFormats
{
	public static class Dump
	{
		/// <summary>
		/// Reads always return true, and assigned values are discarded.
		/// </summary>
		public static bool StartUp
		{
			get { return true; }
			set { }
		}
	}
}
