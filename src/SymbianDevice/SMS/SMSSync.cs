/*
 * Backs up and restores text messages between the phone's agent and a file SMS.dat in a backup
 * folder. Both directions first call ReadFolders, which asks the agent for its folder list through
 * Symbian.Query. Export then queries each folder's messages and writes them as pipe-separated
 * lines. Import reads those lines back and creates each message in the Inbox or Sent folder with
 * RCreateMessageInFolder. Both raise SyncProgress after each item and return false as soon as the
 * agent does not answer.
 */
using SymbianDevice.Utils;
using System;
using System.IO;

namespace SymbianDevice.SMS
{
    public class SMSSync : SyncInterface
    {
        #region ctor
        /// <summary>
        /// The phone must already be connected, because every agent exchange goes through its
        /// SendCommand, which fails while disconnected. bFolder replaces the temp-folder default.
        /// </summary>
        public SMSSync(Symbian phone, string bFolder)
        {
            symbian = phone;
            dBackFolder = bFolder;
        }
        #endregion

        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        #region SyncInterface
        /// <summary>
        /// Defaults to the user's temp folder, but the only constructor overwrites it with bFolder.
        /// </summary>
        private string dBackFolder = Path.GetTempPath();    
        private Symbian symbian = null;
        #endregion

        /// <summary>
        /// Asks the agent for its message folders, then for each folder's messages, and writes
        /// them to SMS.dat, one a line: time|number|in/out|text (in: the Inbox; out: the others).
        /// </summary>
        public bool Export()
        {
            // A null list means the agent did not answer. Nothing is written then, and any earlier
            // SMS.dat is left untouched.
            ESMSFolderEnumer folders = ReadFolders();
            if (folders == null)
            {
                return false;
            }
            ESMSEnumer messages = new ESMSEnumer();
            foreach (ESMSFolder folder in folders)
            {
                // The answer is a message count, then for each message: an id length and bytes, a
                // time string, one number string and a text string. If one folder's query fails,
                // Export returns false, drops messages already read from earlier folders and
                // writes no file. Short data throws from the reader.
                Win32ByteReader reader = symbian.Query(NDCOMMAND.RGetAllSMSByFolder, folder.ID);
                if (reader == null)
                {
                    return false;
                }
                for (int n = reader.ReadInt32(); n > 0; n--)
                {
                    ESMS sms = new ESMS();
                    sms.ID = reader.ReadBytes(reader.ReadInt32());
                    sms.FolderID = folder.ID;
                    sms.FolderName = folder.Name;
                    sms.FolderType = folder.Type;
                    sms.Time = Common.ParseTime(reader.ReadString());
                    // The agent sends one number per message. In the Inbox it is taken as the
                    // sender, and in every other folder as the recipient.
                    if (folder.Type == (int)SMSDefaultFolderType.SmsFolderMask_Inbox)
                        sms.SenderNumber = reader.ReadString();
                    else
                        sms.RecipienterNumber = reader.ReadString();
                    sms.Content = reader.ReadString();
                    messages.Add(sms);
                }
            }
            // Creates or overwrites SMS.dat. With no messages, an empty file is still written.
            using (StreamWriter writer = new StreamWriter(Path.Combine(dBackFolder, "SMS.dat")))
            {
                for (int i = 0; i < messages.Count; i++)
                {
                    ESMS sms = messages[i];
                    bool received = sms.FolderType == (int)SMSDefaultFolderType.SmsFolderMask_Inbox;
                    // For example, an Inbox message from 12345 with text Hi becomes
                    // <time>|12345|in|Hi. The time keeps minutes only, so seconds from the agent
                    // are dropped.
                    writer.WriteLine(string.Join("|", sms.Time.ToString(Common.TimeFormat), received ? sms.SenderNumber : sms.RecipienterNumber,
                        received ? "in" : "out", sms.Content));
                    // The step runs from 1 to Count, so subscribers see one event per written
                    // line.
                    if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, messages.Count, string.Empty));
                }
            }
            return true;
        }

        /// <summary>
        /// The agent's message folders, or null when it did not answer.
        /// </summary>
        private ESMSFolderEnumer ReadFolders()
        {
            Win32ByteReader reader = symbian.Query(NDCOMMAND.RGetAllSMSFolder);
            if (reader == null)
            {
                return null;
            }
            ESMSFolderEnumer folders = new ESMSFolderEnumer();
            for (int n = reader.ReadInt32(); n > 0; n--)
            {
                ESMSFolder folder = new ESMSFolder();
                folder.ID = reader.ReadInt32();
                folder.Name = reader.ReadString();
                folder.Type = reader.ReadInt32();
                folder.Count = reader.ReadInt32();
                folders.Add(folder);
            }
            return folders;
        }

        /// <summary>
        /// Puts each line of SMS.dat (time|number|in/out|text) into the phone's Inbox (in) or Sent
        /// folder (out) through the agent (RCreateMessageInFolder: folder id, time, number, text).
        /// </summary>
        public bool Import()
        {
            ESMSFolderEnumer folders = ReadFolders();
            if (folders == null)
            {
                return false;
            }
            // An id stays 0 when the agent lists no folder of that type, and those lines then go
            // to folder 0. If several folders share a type, the last one listed wins.
            int inbox = 0, sent = 0;
            foreach (ESMSFolder folder in folders)
            {
                if (folder.Type == (int)SMSDefaultFolderType.SmsFolderMask_Inbox) inbox = folder.ID;
                else if (folder.Type == (int)SMSDefaultFolderType.SmsFolderMask_SentMail) sent = folder.ID;
            }
            // A missing SMS.dat throws from File.ReadAllLines out to the caller instead of
            // returning false.
            string[] lines = File.ReadAllLines(Path.Combine(dBackFolder, "SMS.dat"));
            for (int i = 0; i < lines.Length; i++)
            {
                // Splitting into at most four fields keeps any '|' in the text inside fields[3].
                // Lines with fewer than three separators are skipped without notice.
                string[] fields = lines[i].Split(new char[] { '|' }, 4);
                if (fields.Length < 4) continue;
                Win32ByteWriter writer = new Win32ByteWriter();
                // Any marker other than exactly "in" goes to the Sent folder. The time and number
                // are sent as the strings the file holds, without reparsing.
                writer.Write(fields[2] == "in" ? inbox : sent);
                writer.Write(fields[0]);
                writer.Write(fields[1]);
                writer.Write(fields[3]);
                // A failed or unanswered create stops the import with false, and messages already
                // created on the phone stay there.
                if (!symbian.SendCommand(NDCOMMAND.RCreateMessageInFolder, writer.ToArray(), new CommandResult(null, 0)))
                {
                    return false;
                }
                if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, lines.Length, string.Empty));
            }
            return true;
        }

        
    }
}
