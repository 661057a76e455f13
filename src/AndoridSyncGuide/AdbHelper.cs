/*
 * Holds process-wide adb settings in static fields: a timeout value stored by SetTimeout and the
 * last error code exposed through LastError.
 */
using System.Net.Sockets;

namespace AndoridSyncGuide
{
    class AdbHelper
    {
        internal const int DEFAULT_TIMEOUT = 5000;
        internal const int NONE_TIMEOUT = 0;

        private static int mTimeout;
        private static ErrorCode lastError;

        internal static ErrorCode LastError
        {
            get { return lastError; }
        }

        internal static void SetTimeout(int span)
        {
            mTimeout = span;
        }

    }
}
