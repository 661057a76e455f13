/*
 * Copies the phone's call log to and from a CallHistory.dat text file in a backup folder. Export
 * queries the agent through the shared Symbian object and writes one pipe-separated line per call;
 * Import reads those lines back and sends each one as an add command. Both raise SyncProgress with
 * a one-based count as they go.
 */
using System;
using System.Windows.Forms;
using System.IO;
using SymbianDevice.Utils;

namespace SymbianDevice.CallLog
{
    /// <summary>
    /// class for Calllog Sync functions
    /// </summary>
    public class CallLogSync : SyncInterface
    {
        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        private string dBackFolder = System.IO.Path.GetTempPath();
    
        Symbian symbian = null;
        //----------------------------------------------------- 
        public CallLogSync(Symbian phone, string bFolder) 
		{
            symbian = phone;
            dBackFolder = bFolder;
		}

        /// <summary>
        /// CallHistory.dat's word for each CallType.
        /// </summary>
        private static readonly string[] CallTypeNames = { "", "out", "failed", "in", "missed" };

        /// <summary>
        /// Asks the agent for the whole call log and writes it to CallHistory.dat, one call a
        /// line: time|number|out/failed/in/missed|seconds.
        /// </summary>
        public bool Export()
        {
            // A null reply means the query gave nothing back; Export returns false before touching
            // the file, so an older CallHistory.dat is left as it was.
            Win32ByteReader reader = symbian.Query(NDCOMMAND.RGetCallLog, (int)CALLLOGTYPE.CALLLOGTYPE_ALL);
            if (reader == null)
            {
                return false;
            }
            ECallLogEnumer logs = new ECallLogEnumer();
            // The reply is a count, then that many records, read as ID, time, number, type and
            // duration; the ID is kept in the ECallLog but not written to the file.
            for (int n = reader.ReadInt32(); n > 0; n--)
            {
                ECallLog log = new ECallLog();
                log.ID = reader.ReadInt32();
                log.CallTime = reader.ReadString();
                log.PhoneNumber = reader.ReadString();
                log.CallType = (CallType)reader.ReadInt32();
                log.Duration = reader.ReadInt32();
                logs.Add(log);
            }
            using (StreamWriter writer = new StreamWriter(Path.Combine(dBackFolder, "CallHistory.dat")))
            {
                for (int i = 0; i < logs.Count; i++)
                {
                    // The CallType number indexes CallTypeNames, e.g. type 3 gives the word in, so
                    // a call of 42 seconds becomes time|number|in|42.
                    writer.WriteLine(string.Join("|", logs[i].CallTime, logs[i].PhoneNumber, CallTypeNames[(int)logs[i].CallType], logs[i].Duration.ToString()));
                    if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, logs.Count, string.Empty));
                }
            }
            return true;
        }

        /// <summary>
        /// Adds each call of CallHistory.dat (time|number|out/failed/in/missed|seconds) to the
        /// phone's call log through the agent (RAddCallLog: time, number, CallType, seconds).
        /// </summary>
        public bool Import()
        {
            string[] lines = File.ReadAllLines(Path.Combine(dBackFolder, "CallHistory.dat"));
            for (int i = 0; i < lines.Length; i++)
            {
                string[] fields = lines[i].Split('|');
                // A line with fewer than four fields looks up the empty string (index 0), and an
                // unknown word gives -1; both are skipped below.
                int type = Array.IndexOf(CallTypeNames, fields.Length < 4 ? string.Empty : fields[2]);
                if (type <= 0) continue;
                Win32ByteWriter writer = new Win32ByteWriter();
                writer.Write(fields[0]);
                writer.Write(fields[1]);
                writer.Write(type);
                writer.Write(int.Parse(fields[3]));
                // The first failed send stops the import and returns false; calls already sent
                // stay in the phone's log.
                if (!symbian.SendCommand(NDCOMMAND.RAddCallLog, writer.ToArray(), new CommandResult(null, 0)))
                {
                    return false;
                }
                if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, lines.Length, string.Empty));
            }
            return true;
        }
    }
}
