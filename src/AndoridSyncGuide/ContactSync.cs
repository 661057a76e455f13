/*
 * Copies the phone's contacts database into the temp folder and builds one vCard 2.1 for each raw
 * contact that is not deleted. Each card is made from the contact's name, phone and email rows.
 * Every card is written to a Contact folder as a .vcf named after the display name, with progress
 * reported after each file. The pulled database copy is removed whether the export succeeds or
 * fails.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace AndoridSyncGuide
{
    /// <summary>
    /// The address book: the phone's contacts database is pulled, and each contact that is not
    /// deleted is written as a vCard into Contact\ of the export folder.
    /// </summary>
    internal class ContactSync : AndroidSyncBase
    {
        private static string remotingDB = "/data/data/com.android.providers.contacts/databases/contacts2.db";

        // 联系人数据的类型 (mimetypes 表)
        private const string NAME = "vnd.android.cursor.item/name";
        private const string PHONE = "vnd.android.cursor.item/phone_v2";
        private const string EMAIL = "vnd.android.cursor.item/email_v2";

        internal ContactSync(AndroidDeviceHelper androidHelper, AndroidInterface android, string tmpFolder, string SyncName)
            : base(androidHelper, android, tmpFolder, SyncName)
        {
        }

        public override bool Export()
        {
            string local = Path.Combine(m_tmpFolder, "contacts2.db");
            try
            {
                m_android.FileManager.Pull(remotingDB, local);
                Dictionary<long, string> names = new Dictionary<long, string>();
                Dictionary<long, StringBuilder> cards = new Dictionary<long, StringBuilder>();
                // Ordering by raw_contact_id and then _id keeps a contact's rows together, so TEL
                // and EMAIL lines appear in stored order.
                SQLiteClass.ReadRows(local, "SELECT d.raw_contact_id, m.mimetype, d.data1, d.data2, d.data3 FROM data d JOIN mimetypes m ON m._id = d.mimetype_id "
                    + "JOIN raw_contacts r ON r._id = d.raw_contact_id WHERE r.deleted = 0 ORDER BY d.raw_contact_id, d._id", row =>
                {
                    long id = Common.GetValue(row["raw_contact_id"], 0L);
                    StringBuilder card;
                    // A card is created on a contact's first row of any type, so a contact with
                    // phone rows but no name row still gets a file.
                    if (!cards.TryGetValue(id, out card)) cards[id] = card = new StringBuilder();
                    string data1 = Common.GetValue(row["data1"], string.Empty);
                    string data2 = Common.GetValue(row["data2"], string.Empty);
                    switch (Common.GetValue(row["mimetype"], string.Empty))
                    {
                        case NAME:
                            names[id] = data1;
                            // Name rows go to the front so N and FN lead the card whatever the row
                            // order. With data1 "Ann Lee", data2 "Ann" and data3 "Lee" this gives
                            // "N:Lee;Ann" and "FN:Ann Lee".
                            card.Insert(0, "N:" + Common.GetValue(row["data3"], string.Empty) + ";" + data2 + "\r\nFN:" + data1 + "\r\n");
                            break;
                        case PHONE:
                            // 电话类型: 1 住宅, 2 手机, 3 单位
                            card.Append("TEL;" + (data2 == "1" ? "HOME" : data2 == "3" ? "WORK" : "CELL") + ":" + data1 + "\r\n");
                            break;
                        case EMAIL:
                            Email email = new Email();
                            // An empty or non-numeric data2 fails to convert, so the type falls
                            // back to Other.
                            email.Type = (EmailType)Common.GetValue(data2, (int)EmailType.Other);
                            email.EmailAddress = data1;
                            card.Append("EMAIL;INTERNET;" + email.VCardType + ":" + email.EmailAddress + "\r\n");
                            break;
                    }
                });
                string folder = Path.Combine(m_tmpFolder, "Contact");
                Directory.CreateDirectory(folder);
                int done = 0;
                foreach (KeyValuePair<long, StringBuilder> card in cards)
                {
                    string name;
                    // The raw contact id is used instead when there is no name row, or the name
                    // holds a character Windows forbids, or the name is blank. For example, "A/B"
                    // with id 42 becomes "42.vcf".
                    if (!names.TryGetValue(card.Key, out name) || name.IndexOfAny(Common.InvalidFileNameChars) >= 0 || name.Trim().Length == 0)
                        name = card.Key.ToString();
                    string file = Path.Combine(folder, name + ".vcf");
                    // A second contact with the same name gets "name_id.vcf". If that file also
                    // exists, it is overwritten.
                    if (File.Exists(file)) file = Path.Combine(folder, name + "_" + card.Key + ".vcf");
                    // UTF8Encoding(false) writes the file without a byte-order mark.
                    File.WriteAllText(file, "BEGIN:VCARD\r\nVERSION:2.1\r\n" + card.Value + "END:VCARD\r\n", new UTF8Encoding(false));
                    ReportProgress(++done, cards.Count);
                }
                return Completed(null);
            }
            catch (Exception e)
            {
                return Completed(e);
            }
            finally
            {
                // File.Delete does not throw for a missing file, so this also runs when the pull
                // failed before the copy existed.
                File.Delete(local);
            }
        }
    }
}
