using System.Collections.Generic;

namespace StatusReporting
{
    static class StatusLog
    {
        private static List<ErrorCode.ErrorCode> entries;

        static StatusLog()
        {
            entries = new List<ErrorCode.ErrorCode>();
        }

        internal static long RecordStatus(ErrorCode.ErrorCode code)
        {
            if (ErrorCode.ErrorCode.Success == code)
            {
                entries.Clear();
            }
            else
            {
                entries.Add(code);
            }

            return entries.Count;
        }

        internal static long FirstStatus()
        {
            if (entries.Count > 0)
            {
                return (int)(entries[0]);
            }

            return 0L;
        }
    }
}
