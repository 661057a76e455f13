/*
 * Exports the phone's call log. Export copies the contacts database off the device and reads its
 * calls table with SQLite into CallInfo objects. It then writes one text line per call into the
 * temporary folder, reporting progress and the result through the base class. Calls and CallInfo
 * also have a binary form, written with ByteWriter and read back with ByteReader in the same field
 * order. Setting CallInfo.Date also fills its formatted date text, which ToString uses.
 */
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
        /// <summary>
        /// Name of the local copy, which is deleted when Export ends, whatever the outcome.
        /// </summary>
        private static string DBFileName = "CallHistory.db";

        internal CallHistorySync(AndroidDeviceHelper androidHelper, AndroidInterface android, string tmpFolder, string SyncName)
            : base(androidHelper, android, tmpFolder, SyncName)
        {

        }

        /// <summary>
        /// Pulls the contacts database into CallHistory.db, reads its calls table and writes
        /// CallHistory.dat, one call a line: date|number|in, out or missed|seconds.
        /// </summary>
        public override bool Export()
        {
            string local = System.IO.Path.Combine(m_tmpFolder, DBFileName);
            try
            {
                // If the bridge is an AndroidImplement that is not ready, FileManager is null and
                // this throws. The catch below reports that as a failed export.
                m_android.FileManager.Pull(remotingDB, local);
                Calls calls = new Calls();
                // Rows come back ordered by date, so the output lines are in date order.
                SQLiteClass.ReadRows(local, "SELECT _id, type, date, duration, numbertype, number, numberlabel, name, new FROM calls ORDER BY date", row =>
                {
                    CallInfo call = new CallInfo();
                    call.Id = Common.GetValue(row["_id"], 0);
                    call.Type = Common.GetValue(row["type"], 0);
                    // Going through the Date setter also computes the text date that ToString
                    // writes.
                    call.Date = Common.GetValue(row["date"], 0L);
                    call.Duration = Common.GetValue(row["duration"], 0);
                    call.Numbertype = Common.GetValue(row["numbertype"], 0);
                    call.Number = Common.GetValue(row["number"], string.Empty);
                    call.Numberlabel = Common.GetValue(row["numberlabel"], string.Empty);
                    call.Name = Common.GetValue(row["name"], string.Empty);
                    call.IsNew = Common.GetValue(row["new"], 0);
                    calls.Add(call);
                });
                // Progress is reported once, at the end, with step equal to total: 42 calls give
                // 42 of 42, and no calls give 0 of 0.
                ReportProgress(calls.Count, calls.Count);
                WriteLines("CallHistory.dat", calls.ConvertAll(c => c.ToString()));
                return Completed(null);
            }
            catch (Exception e)
            {
                // A failure in the pull, the query or the write raises SyncCompleted with the
                // exception and returns false.
                return Completed(e);
            }
            finally
            {
                // Runs on success and on failure. File.Delete does nothing when the pull never
                // created the file.
                System.IO.File.Delete(local);
            }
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

        /// <summary>
        /// Layout is the action as an Int32, the count as an Int32, then each call in list order.
        /// </summary>
        public void ToStream(ByteWriter writer)
        {
            writer.Write((int)action);
            writer.Write(Count);
            foreach (CallInfo call in this) call.ToStream(writer);
        }

        public void FromStream(ByteReader reader)
        {
            // Clearing first means reading into a used list replaces its contents instead of
            // appending. A count of zero or less leaves the list empty.
            Clear();
            action = (ActionType)reader.ReadInt32();
            for (int count = reader.ReadInt32(); count > 0; count--)
            {
                CallInfo call = new CallInfo();
                call.FromStream(reader);
                Add(call);
            }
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

        internal string NumbertypeName
        {
            set { numbertypeName = value; }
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
            // The text uses local time in the form yyyy-MM-dd HH:mm. For example, 0 is midnight on
            // 1970-01-01 UTC and shows as 08:00 on a UTC+8 machine.
            set { date = value; dateText = AndroidSyncBase.FromPhoneTime(value).ToString("yyyy-MM-dd HH:mm"); }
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

        // 通话类型: 1 来电, 2 去电, 3 未接
        public override string ToString()
        {
            // Any type other than 1 or 2 is written as "missed". A call of type 2 lasting 65
            // seconds gives a line like "2012-10-12 13:36|5551234|out|65".
            string direction = type == 1 ? "in" : type == 2 ? "out" : "missed";
            return dateText + "|" + number + "|" + direction + "|" + duration;
        }

        public void ToStream(ByteWriter writer)
        {
            writer.Write(id);
            writer.Write(type);
            writer.Write(date);
            writer.Write(duration);
            writer.Write(numbertype);
            // Null strings are written as empty ones because BinaryWriter.Write(string) throws on
            // null, so reading back yields empty strings, not null.
            writer.Write(number ?? string.Empty);
            writer.Write(numberlabel ?? string.Empty);
            writer.Write(name ?? string.Empty);
            writer.Write(isNew);
        }

        public void FromStream(ByteReader reader)
        {
            // Fields must be read in exactly the order ToStream writes them, or every later value
            // is misread.
            id = reader.ReadInt32();
            type = reader.ReadInt32();
            // Uses the property, not the field, so the text date is rebuilt from the value read.
            Date = reader.ReadInt64();
            duration = reader.ReadInt32();
            numbertype = reader.ReadInt32();
            number = reader.ReadString();
            numberlabel = reader.ReadString();
            name = reader.ReadString();
            isNew = reader.ReadInt32();
        }
    }
}
