/*
 * Carries one command sent to the phone's agent: a session id, a caller value and an optional
 * callback. When the answer arrives, Complete stores the bytes and their length, then calls the
 * callback with this object so it can read Result and ResultSize.
 */
namespace SymbianDevice
{
    public class CommandResult
    {
        private ushort uSessionID;
        /// <summary>
        /// Set-only; the three-argument constructor also sets the id, and it is 0 otherwise.
        /// </summary>
        public ushort SessionID { set { uSessionID = value; } }
        private int dwResultSize = 0;
        public int ResultSize
        {
            get
            {
                return dwResultSize;
            }
        }
        private byte[] lpResult = null;
        public byte[] Result
        {
            get
            {
                return lpResult;
            }
        }
        private int dwResponse;
        public int Response { get { return dwResponse; } set { dwResponse = value; } }
        private int dwAppData;
        private WatcherResultCallBack wcCallBack;
        private bool blnCancelled;

        public CommandResult(WatcherResultCallBack callBack, int appData)
        {
            wcCallBack = callBack;
            dwAppData = appData;
            uSessionID = 0;
            blnCancelled = false;
            lpResult = null;
        }
        public CommandResult(ushort sid, WatcherResultCallBack callBack, int appData)
        {
            uSessionID = sid;
            wcCallBack = callBack;
            dwAppData = appData;
            blnCancelled = false;
            lpResult = null;
        }

        /// <summary>
        /// The agent's answer has come: keeps its result and calls the callback back.
        /// </summary>
        internal void Complete(byte[] result)
        {
            lpResult = result;
            // Result must not be null here, since its Length is read before the callback check.
            dwResultSize = result.Length;
            if (wcCallBack != null)
                wcCallBack(this);
        }
    }
}
