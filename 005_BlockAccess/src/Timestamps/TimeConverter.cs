using System;

namespace Timestamps
{
	// Whole minutes since 1970-01-01 00:00, in the time zone of the DateTime given.
	internal static class TimeConverter
	{
		private static readonly DateTime Epoch = new DateTime(1970, 1, 1);

		internal static long ToMinutes(DateTime time)
		{
			return (time.Ticks - Epoch.Ticks) / TimeSpan.TicksPerMinute;
		}

		internal static DateTime FromMinutes(long minutes)
		{
			return Epoch.AddMinutes(minutes);
		}
	}
}
