using System;
using System.Collections.Generic;
using System.Data.SQLite;
using AndoridSyncGuide.Properties;

namespace AndoridSyncGuide
{ 
    public class CallHistorySync : AndroidSyncBase
    {
        /// <summary>
        /// Path on the device to the contacts database that holds the call log.
        /// </summary>
        private static string remotingDB = "/data/data/com.android.providers.contacts/databases/contacts2.db";
        private static string DBFileName = "CallHistory.db";

        internal CallHistorySync(AndroidDeviceHelper androidHelper, AndroidInterface android, string tmpFolder, string SyncName)
            : base(androidHelper, android, tmpFolder, SyncName)
        {

        }
    }
 
    /// <summary>
    /// A list of calls that is sent as one unit, with a single action for the whole batch.
    /// </summary>
    class Calls : List<CallInfo>, IStreamData
    {
        private ActionType action;

        internal ActionType Action
        {
            set { action = value; }
        }
    }

    /// <summary>
    /// One call-log entry. Date holds a raw number, and DateText holds it as text.
    /// </summary>
    class CallInfo : IStreamData
    {
        private int id;
        private int type;
        private string dateText;
        private long date;
        private int duration;
        private int numbertype;
        private string number;
        private string numberlabel;
        private string location;
        private string numbertypeName;
        private string name="";
        private int isNew;
        private ActionType action;
        private bool isSuccess;

        public bool IsSuccess
        {
            get { return isSuccess; }
        }

        internal ActionType Action
        {
            set { action = value; }
        }

        public string Location
        {
            set { location = value; }
        }

        internal string Numberlabel
        {
            set { numberlabel = value; }
        }

        /// <summary>
        /// This setter writes to the numberlabel field, the same field that Numberlabel writes.
        /// </summary>
        internal string NumbertypeName
        {
            set { numberlabel = value; }
        }

        internal int Duration
        {
            set { duration = value; }
        }

        internal string Number
        {
            set { number = value; }
        }

        internal string DateText
        {
            get { return dateText; }
        }

        internal long Date
        {
            get { return date; }
        }

        internal int Type
        {
            set { type = value; }
        }

        internal int IsNew
        {
            set { isNew = value; }
        }

        internal string Name
        {
            set { name = value; }
        }

        internal int Numbertype
        {
            set { numbertype = value; }
        }

        internal int Id
        {
            set { id = value; }
        }
    }
}
