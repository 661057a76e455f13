/*
 * Exports the phone's contacts as vCard 2.1 files and imports such files back through the Symbian
 * agent. Export sends RGetAllContactDetail with ContactsRead as its callback. ContactsRead parses
 * the reply into contactList and then sets readCompleted, which Export checks once SendCommand
 * returns before writing any file. The Fields table links each agent field code to a vCard
 * property name and a myContact property. Parsing, writing, reading and importing all walk this
 * table, so one new row extends all four. SyncProgress is raised after each contact is written or
 * sent.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using SymbianDevice;
using SymbianDevice.Utils;
using System.Text;

namespace SymbianDevice
{
    public class ContactSync : SyncInterface
    {
        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        /// <summary>
        /// The temp-path default is always replaced by the constructor.
        /// </summary>
        private string dBackFolder = System.IO.Path.GetTempPath();

        Symbian symbian = null;
        List<myContact> contactList = new List<myContact>();
        WatcherResultCallBack callbackDelegate = null;
        int waitMax = 60;
        /// <summary>
        /// Set true only on the last line of ContactsRead, so a reply that is not fully parsed
        /// leaves it false and Export returns false.
        /// </summary>
        bool readCompleted = false;
        //----------------------------------------------------- 
        public ContactSync(Symbian phone, string bFolder)
        {
            symbian = phone;
            // Contacts go into their own "Contact" subfolder of bFolder. Path.Combine throws if
            // bFolder is null.
            dBackFolder = Path.Combine(bFolder, "Contact");
        }

        /// <summary>
        /// The agent's contact fields, the vCard property each is written as (the names go into N),
        /// and the myContact property that holds it.
        /// </summary>
        private static readonly object[,] Fields =
        {
            { ESymbianContactField.EPbkFieldIdLastName, null, "LastName" },
            { ESymbianContactField.EPbkFieldIdFirstName, null, "FirstName" },
            { ESymbianContactField.EPbkFieldIdPhoneNumberMobile, "TEL;CELL", "MobileTelephoneNumber" },
            { ESymbianContactField.EPbkFieldIdPhoneNumberHome, "TEL;HOME", "HomeTelephoneNumber" },
            { ESymbianContactField.EPbkFieldIdPhoneNumberWork, "TEL;WORK", "BusinessTelephoneNumber" },
            { ESymbianContactField.EPbkFieldIdFaxNumber, "TEL;FAX", "BusinessFaxNumber" },
            { ESymbianContactField.EPbkFieldIdPagerNumber, "TEL;PAGER", "PagerNumber" },
            { ESymbianContactField.EPbkFieldIdPhoneNumberGeneral, "TEL", "TelephoneNumber" },
            { ESymbianContactField.EPbkFieldIdEmailAddress, "EMAIL", "EmailAddress" },
            { ESymbianContactField.EPbkFieldIdURL, "URL", "WebPage" },
            { ESymbianContactField.EPbkFieldIdJobTitle, "TITLE", "JobTitle" },
            { ESymbianContactField.EPbkFieldIdCompanyName, "ORG", "CompanyName" },
            { ESymbianContactField.EPbkFieldIdNote, "NOTE", "Body" },
        };

        /// <summary>
        /// Reflection lookup by the name in column 2. A name that myContact lacks gives null, and
        /// the following GetValue or SetValue then throws.
        /// </summary>
        private static System.Reflection.PropertyInfo Property(int row)
        {
            return typeof(myContact).GetProperty((string)Fields[row, 2]);
        }

        /// <summary>
        /// Asks the agent for every contact with its fields and writes each as a vCard file into
        /// the Contact folder.
        /// </summary>
        public bool Export()
        {
            // Both are reset first, so a second export neither reuses an earlier success nor
            // appends to the earlier list.
            readCompleted = false;
            contactList.Clear();
            callbackDelegate = new WatcherResultCallBack(ContactsRead);
            // The || short-circuits, so readCompleted is only checked when SendCommand reported
            // success.
            if (!symbian.SendCommand(NDCOMMAND.RGetAllContactDetail, null, new CommandResult(callbackDelegate, 0)) || !readCompleted)
            {
                return false;
            }
            // Reached only after a complete read, so a failed export writes no files.
            Common.CheckFolder(dBackFolder);
            for (int i = 0; i < contactList.Count; i++)
            {
                myContact contact = contactList[i];
                // Concatenating a null name gives an empty string. FirstName "Ann" with LastName
                // null gives "Ann " and, after Trim, "Ann".
                string name = (contact.FirstName + " " + contact.LastName).Trim();
                foreach (char c in Common.InvalidFileNameChars)
                {
                    // Each invalid file-name character becomes '_': "A/B" gives "A_B".
                    name = name.Replace(c, '_');
                }
                // An empty name, for example a contact with neither first nor last name, becomes
                // "Contact.vcf".
                string file = Path.Combine(dBackFolder, (name.Length == 0 ? "Contact" : name) + ".vcf");
                if (File.Exists(file))
                {
                    // When the name is taken, the 1-based index is appended: a second "Ann" at
                    // index 4 is written to "Ann_5.vcf".
                    file = Path.Combine(dBackFolder, name + "_" + (i + 1) + ".vcf");
                }
                File.WriteAllText(file, VCard(contact));
                // Progress is 1-based: with 3 contacts, the first file raises 1 of 3.
                if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, contactList.Count, string.Empty));
            }
            return true;
        }

        /// <summary>
        /// The agent's answer: the number of contacts, then for each its id, the number of its
        /// fields and each field's ESymbianContactField code and value.
        /// </summary>
        private void ContactsRead(CommandResult result)
        {
            byte[] data = result.Result;
            Win32ByteReader reader = new Win32ByteReader(ref data);
            for (int n = reader.ReadInt32(); n > 0; n--)
            {
                myContact contact = new myContact();
                contact.OID = reader.ReadInt32();
                for (int fields = reader.ReadInt32(); fields > 0; fields--)
                {
                    // Every field code and value is read, even unknown ones, so the reader stays
                    // aligned with the next field.
                    ESymbianContactField field = (ESymbianContactField)reader.ReadInt32();
                    string value = reader.ReadString();
                    for (int row = 0; row < Fields.GetLength(0); row++)
                    {
                        // The first row with the same code wins. Codes that match no row are
                        // dropped, and a repeated code overwrites the earlier value.
                        if ((ESymbianContactField)Fields[row, 0] == field)
                        {
                            Property(row).SetValue(contact, value, null);
                            break;
                        }
                    }
                }
                contactList.Add(contact);
            }
            readCompleted = true;
        }

        private static string VCard(myContact contact)
        {
            // Lines end with "\n" only. ReadVCard uses File.ReadAllLines, which splits on both
            // "\n" and "\r\n".
            StringBuilder card = new StringBuilder("BEGIN:VCARD\nVERSION:2.1\n");
            // A null name is written as empty: LastName "Smith", FirstName null gives "N:Smith;".
            card.Append("N:" + contact.LastName + ";" + contact.FirstName + "\n");
            for (int row = 0; row < Fields.GetLength(0); row++)
            {
                string value = (string)Property(row).GetValue(contact, null);
                // Rows with a null vCard name are the two name fields, already written in N. Empty
                // values are left out.
                if (Fields[row, 1] != null && !string.IsNullOrEmpty(value))
                {
                    card.Append(Fields[row, 1] + ":" + value + "\n");
                }
            }
            return card.Append("END:VCARD\n").ToString();
        }

        /// <summary>
        /// Reads a vCard as the export writes it (N, then the properties of Fields).
        /// </summary>
        private static myContact ReadVCard(string file)
        {
            myContact contact = new myContact();
            foreach (string line in File.ReadAllLines(file))
            {
                int colon = line.IndexOf(':');
                // A line with no colon gets an empty name, which matches neither "N" nor any row,
                // so it is ignored.
                string name = colon < 0 ? string.Empty : line.Substring(0, colon);
                string value = colon < 0 ? string.Empty : line.Substring(colon + 1);
                if (name == "N")
                {
                    // "N:Smith;Ann" gives LastName "Smith" and FirstName "Ann". "N:Smith" leaves
                    // FirstName empty.
                    string[] names = value.Split(';');
                    contact.LastName = names[0];
                    contact.FirstName = names.Length > 1 ? names[1] : string.Empty;
                }
                for (int row = 0; row < Fields.GetLength(0); row++)
                {
                    // The whole text before the colon must match exactly: "TEL;CELL" fills
                    // MobileTelephoneNumber, plain "TEL" fills TelephoneNumber. A repeated
                    // property keeps its last value.
                    if (name == (string)Fields[row, 1])
                    {
                        Property(row).SetValue(contact, value, null);
                        break;
                    }
                }
            }
            return contact;
        }

        /// <summary>
        /// Adds each vCard of the Contact folder to the phone's contacts through the agent
        /// (RAddContact): the number of fields, then each field's ESymbianContactField code and
        /// value.
        /// </summary>
        public bool Import()
        {
            string[] files = Directory.GetFiles(dBackFolder, "*.vcf");
            // Ordinal sorting gives a fixed import order, because Directory.GetFiles returns files
            // in no guaranteed order.
            Array.Sort(files, StringComparer.Ordinal);
            for (int i = 0; i < files.Length; i++)
            {
                myContact contact = ReadVCard(files[i]);
                List<int> rows = new List<int>();
                for (int row = 0; row < Fields.GetLength(0); row++)
                {
                    // Only non-empty properties are sent, the name fields included. The count goes
                    // first so the agent knows how many code-and-value pairs follow.
                    if (!string.IsNullOrEmpty((string)Property(row).GetValue(contact, null))) rows.Add(row);
                }
                Win32ByteWriter writer = new Win32ByteWriter();
                writer.Write(rows.Count);
                foreach (int row in rows)
                {
                    writer.Write((int)(ESymbianContactField)Fields[row, 0]);
                    writer.Write((string)Property(row).GetValue(contact, null));
                }
                if (!symbian.SendCommand(NDCOMMAND.RAddContact, writer.ToArray(), new CommandResult(null, 0)))
                {
                    // Stops at the first failed send. Contacts already sent stay on the phone, and
                    // no further progress is raised.
                    return false;
                }
                if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(i + 1, files.Length, string.Empty));
            }
            return true;
        }
    }
}
