/*
 * Moves calendar entries between the connected phone and a text file, Calendar.dat, in a backup
 * folder given at construction. Export sends one query, decodes the binary reply into an entry
 * list and writes one line per entry. Import reads those lines back and sends each one as its own
 * add command, stopping at the first failure. Both raise SyncProgress after every entry with its
 * 1-based position and the total. Export writes the start text that Import later sends unchanged,
 * so the file round-trips without reparsing dates.
 */
using System;
using System.IO;
using SymbianDevice.Utils;

namespace SymbianDevice.Calendar
{
    public class CalenderSync : SyncInterface
    {
        /// <summary>
        /// The constructor always replaces this temp-folder default with its bFolder argument.
        /// </summary>
        string dBackFolder = System.IO.Path.GetTempPath();

        Symbian symbian = null;

        public CalenderSync(Symbian phone, String bFolder)
        {
            symbian = phone;
            dBackFolder = bFolder;
        }

        /// <summary>
        /// PriviZo.Startup() runs once, before the class is first used.
        /// </summary>
        static CalenderSync()
        {
            PriviZo.Startup();
        }

        public event EventHandler<SyncProgressEventArgs> SyncProgress;

        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        /// <summary>
        /// Asks the agent for all calendar entries and writes them to Calendar.dat, one a line:
        /// start|subject (the start a date, or a date and time).
        /// </summary>
        public bool Export()
        {
            // A null reply means the query failed, so nothing is written and the existing file is
            // left as it was.
            Win32ByteReader reader = symbian.Query(NDCOMMAND.RGetAllCalendar);
            if (reader == null)
            {
                return false;
            }
            ECalendarEnumer entries = new ECalendarEnumer();
            // Reply layout: an Int32 entry count, then for each entry its ItemID, an Int32 field
            // count and that many pairs of Int32 field code and string. A count of zero or less
            // yields an empty list, and an empty file is still written.
            for (int n = reader.ReadInt32(); n > 0; n--)
            {
                EAppointment entry = new EAppointment();
                entry.ItemID = reader.ReadInt32();
                for (int fields = reader.ReadInt32(); fields > 0; fields--)
                {
                    // Every pair is read, even for fields other than start and subject, so the
                    // reader stays aligned on the next pair; the other values are dropped.
                    EWMCalendarField field = (EWMCalendarField)reader.ReadInt32();
                    string value = reader.ReadString();
                    if (field == EWMCalendarField.CalendarStart)
                        entry.StartDate = Common.ParseTime(value);
                    else if (field == EWMCalendarField.CalendarSubject)
                        entry.Subject = value;
                }
                entries.Add(entry);
            }
            // StreamWriter replaces any existing Calendar.dat.
            using (StreamWriter writer = new StreamWriter(Path.Combine(dBackFolder, "Calendar.dat")))
            {
                for (int i = 0; i < entries.Count; i++)
                {
                    DateTime? start = entries[i].StartDate;
                    // A start exactly at midnight is written as date only (yyyy-MM-dd). Any other
                    // start uses Common.TimeFormat. With no start, the line begins with the bar.
                    string when = !start.HasValue ? string.Empty : start.Value.ToString(start.Value.TimeOfDay == TimeSpan.Zero ? "yyyy-MM-dd" : Common.TimeFormat);
                    writer.WriteLine(when + "|" + entries[i].Subject);
                    if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, entries.Count, string.Empty));
                }
            }
            return true;
        }

        /// <summary>
        /// Adds each entry of Calendar.dat (start|subject) to the phone's calendar through the agent
        /// (RAddCalendar: the number of fields, then each EWMCalendarField code and value).
        /// </summary>
        public bool Import()
        {
            // File.ReadAllLines throws if Calendar.dat does not exist.
            string[] lines = File.ReadAllLines(Path.Combine(dBackFolder, "Calendar.dat"));
            for (int i = 0; i < lines.Length; i++)
            {
                // A split limit of 2 keeps later bars in the subject, so "a|b|c" gives start "a"
                // and subject "b|c". Lines with no bar are skipped without a progress event.
                string[] fields = lines[i].Split(new char[] { '|' }, 2);
                if (fields.Length < 2) continue;
                Win32ByteWriter writer = new Win32ByteWriter();
                // The field count 2 matches the two code/value pairs that follow.
                writer.Write(2);
                writer.Write((int)EWMCalendarField.CalendarStart);
                writer.Write(fields[0]);
                writer.Write((int)EWMCalendarField.CalendarSubject);
                writer.Write(fields[1]);
                // Entries added before a failed command stay on the phone.
                if (!symbian.SendCommand(NDCOMMAND.RAddCalendar, writer.ToArray(), new CommandResult(null, 0)))
                {
                    return false;
                }
                if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, lines.Length, string.Empty));
            }
            return true;
        }
    }
}
