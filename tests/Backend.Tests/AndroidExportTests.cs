/*
 * Tests the Android export wizard on phones plugged as folders under Devices.Folder. It covers the
 * full move from an Android phone onto the target iPhone through the data transport entry, and the
 * export when the phone's helper service does not answer. It also checks lower-level parts:
 * pulling a file over adb from the right phone, parsing a listing line, and the stream data round
 * trip and package header. The constructor kills any adb server and unplugs every device, so each
 * test plugs only the phones it needs. ExportWhenOpen arms a timer before the wizard opens,
 * because the wizard runs modally and blocks the test thread until it closes.
 */
using System;
using System.Data.SQLite;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AndoridSyncGuide;
using AndoridSyncGuide.Calendar;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    /// <summary>
    /// Tests in the same xUnit collection never run in parallel, so these tests do not contend with
    /// the other device tests over plugged phones and the adb server.
    /// </summary>
    [Collection("Devices")]
    public class AndroidExportTests
    {
        private static readonly string Bin = AppDomain.CurrentDomain.BaseDirectory;
        /// <summary>
        /// The export tests write here. The constructor recreates it empty, so the last test can
        /// assert the exact set of files in it.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "AndroidExportTests");

        public AndroidExportTests()
        {
            // A server left by the program or an earlier run would see other phones.
            Process.Start(new ProcessStartInfo(Path.Combine(Bin, "adb.exe"), "kill-server") { UseShellExecute = false }).WaitForExit();
            // Clears phones left by earlier tests, so device counts and the old-phone detection
            // see only what each test plugs.
            Devices.UnplugAll();
            if (Directory.Exists(folder)) Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
        }

        /// <summary>An Android phone whose databases are made from the sample phone's .sql files.</summary>
        private static void PlugAndroid(string kindAndSerial, params string[] iniLines)
        {
            // The phone is assembled under a name ending in _new and moved to its real name only
            // when complete. The folder named kindAndSerial therefore appears with its databases
            // and device.ini already in place.
            string phone = Path.Combine(Devices.Folder, kindAndSerial + "_new");
            foreach (string sql in Directory.GetFiles(Path.Combine(Bin, "AndroidPhone"), "*.sql", SearchOption.AllDirectories))
            {
                // Keeps each script's path relative to AndroidPhone and swaps the extension. For
                // example, AndroidPhone/x/contacts.sql becomes phone/x/contacts.db.
                string db = Path.Combine(phone, Path.ChangeExtension(sql.Substring(Path.Combine(Bin, "AndroidPhone").Length + 1), ".db"));
                Directory.CreateDirectory(Path.GetDirectoryName(db));
                // Opening the SQLite connection creates the database file. Each script's whole
                // text then runs as a single command.
                using (SQLiteConnection connection = new SQLiteConnection("Data Source=" + db))
                using (SQLiteCommand command = new SQLiteCommand(File.ReadAllText(sql), connection))
                {
                    connection.Open();
                    command.ExecuteNonQuery();
                }
            }
            // With no lines given, device.ini is written empty.
            File.WriteAllLines(Path.Combine(phone, "device.ini"), iniLines);
            Directory.Move(phone, Path.Combine(Devices.Folder, kindAndSerial));
        }

        /// <summary>
        /// Drives the Android wizard once it shows: Next on the item page, then, on the finish page,
        /// keeps its text and clicks Next. Gives up after 30 seconds.
        /// </summary>
        private static Func<string> ExportWhenOpen()
        {
            // Stays null until the finish page has been seen. The returned function reads it after
            // the modal wizard has closed.
            string finished = null;
            int ticks = 0;
            // A Windows Forms timer ticks on the UI thread, so it keeps firing inside the wizard's
            // modal message loop.
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                AndroidExportForm form = Application.OpenForms.OfType<AndroidExportForm>().FirstOrDefault();
                // Ticks before the wizard is visible do not count toward the time limit.
                if (form == null || !form.Visible) return;
                Control next = Wizards.Field<Control>(form, "btnNext");
                // Only ticks while the wizard is visible are counted: 300 ticks of 100 ms make the
                // 30 seconds. Closing the form lets the modal call return, so the test fails on
                // its assertions instead of hanging.
                if (++ticks > 300)
                {
                    timer.Dispose();
                    form.Close();
                }
                else if (Wizards.Field<Control>(form, "pnl_Step_2").Visible)
                {
                    Wizards.Click(next);
                }
                else if (Wizards.Field<Control>(form, "pnlExportFinish").Visible)
                {
                    // Stopped first so that no later tick clicks Next again. The label is read
                    // before Next, while the finish page still shows.
                    timer.Dispose();
                    finished = Wizards.Field<Label>(form, "lblSuccess").Text;
                    Wizards.Click(next);
                }
            };
            timer.Start();
            // The function is handed back, not the text, because the text is only known after the
            // wizard has run.
            return () => finished;
        }

        [Fact]
        public void ConfirmMovesTheAndroidPhonesContactsMessagesCallsAndCalendarOntoTheTarget()
        {
            iPhoneInterface iphone = new iPhoneInterface();
            // Waits until the device manager sees no device, so the count of one after plugging is
            // the target alone.
            Devices.WaitFor(() => DeviceManager.Instance.Devices.Length == 0);
            Devices.Plug("iPhone_TARGET", "Version=4.2.1");
            Devices.WaitFor(() => DeviceManager.Instance.Devices.Length == 1);
            ResourceInterface resource = new ResourceInterface(Wizards.LangFile);
            // The entry type is created through reflection, with non-public constructors allowed,
            // from the iPhone interface and the resource. ShowForm gives the auto-connect window.
            ndFunInterface entry = (ndFunInterface)Activator.CreateInstance(typeof(PriviZo.Functions.DataTransport.AutoConnectForm).Assembly.GetType("PriviZo.Functions.DataTransport.DataTransportEntry"),
                BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { iphone, resource }, null);
            Form auto = entry.ShowForm();
            // DaemonInstalled=true is what separates this phone from the one in the helper service
            // test, which gets an empty device.ini.
            PlugAndroid("Android_HT0001", "DaemonInstalled=true");
            Label lblOldPhone = Wizards.Field<Label>(auto, "lblOldPhone");
            // Blocks until the window shows the confirm text, which means the Android phone was
            // recognised as the old phone.
            Devices.WaitFor(() => lblOldPhone.Text == resource.Language.GetString("DataTransport.Message.Sure"));

            // Both watchers are armed before the click, because the click blocks until the export
            // wizard and then the import window have been answered.
            Func<string> finished = ExportWhenOpen();
            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm");
            Wizards.Click(Wizards.Field<Control>(auto, "btnSure"));

            Assert.Equal(resource.Language.GetString("AndroidSyncGuide.Label.ExportSuccess"), finished());
            Assert.Contains("SMS.dat", moved());
            string target = Path.Combine(Devices.Folder, "iPhone_TARGET", "Data");
            // One vCard per contact, named by the contact's full name and compared in sorted
            // order.
            Assert.Equal(new[] { "Ann Lee.vcf", "Bob Stone.vcf" }, Directory.GetFiles(Path.Combine(target, "Contact")).Select(Path.GetFileName).OrderBy(f => f));
            string ann = File.ReadAllText(Path.Combine(target, "Contact", "Ann Lee.vcf"));
            // vCard lines end in CRLF, so each expected line includes \r\n.
            Assert.Contains("N:Lee;Ann\r\n", ann);
            Assert.Contains("TEL;CELL:+15550100\r\n", ann);
            Assert.Contains("EMAIL;INTERNET;HOME:ann@example.com\r\n", ann);
            string[] sms = File.ReadAllLines(Path.Combine(target, "SMS.dat"));
            // Substring(16) drops the first 16 characters of each line, so only the number,
            // direction and text fields that follow are compared.
            Assert.Equal(new[] { "|+15550100|in|See you at noon", "|+15550100|out|OK, at the station", "|+15550111|in|Call me back" }, sms.Select(l => l.Substring(16)));
            Assert.Equal(new[] { "|+15550100|out|120", "|+15550111|in|45", "|+15550177|missed|0" }, File.ReadAllLines(Path.Combine(target, "CallHistory.dat")).Select(l => l.Substring(16)));
            // Only the Dentist line is cut at 16 characters; the Holiday line is compared whole,
            // date included.
            Assert.Equal(new[] { "|Dentist", "2010-06-08|Holiday" }, File.ReadAllLines(Path.Combine(target, "Calendar.dat")).Select(l => l.EndsWith("Dentist") ? l.Substring(16) : l));
        }

        [Fact]
        public void FilesComeFromThePhoneAskedForAndListsListingLinesAndPackagesReadBackRight()
        {
            Devices.Plug("Android_A1", "Name=first");
            Devices.Plug("Android_B2", "Name=second");
            // Starts the adb server explicitly, after the constructor killed it, before the first
            // pull.
            Process.Start(new ProcessStartInfo(Path.Combine(Bin, "adb.exe"), "start-server") { UseShellExecute = false }).WaitForExit();
            string local = Path.Combine(folder, "device.ini");
            // The same local path is used for both pulls. Reading "second" afterwards shows the
            // second pull came from B2 and overwrote the first file.
            FileManager.Create(new AndroidDevice("A1", "device")).Pull("/device.ini", local);
            Assert.Equal("Name=first", File.ReadAllText(local).Trim());
            FileManager second = FileManager.Create(new AndroidDevice("B2", "device"));
            second.Pull("/device.ini", local);
            second.Dispose();
            Assert.Equal("Name=second", File.ReadAllText(local).Trim());
            // The analyzer type is found by name and built through its non-public constructor,
            // passing true for nonPublic.
            IFileInfoAnalyzer listing = (IFileInfoAnalyzer)Activator.CreateInstance(typeof(FileManager).Assembly.GetType("AndoridSyncGuide.FileInfoAnalyzer3"), true);
            // In this listing line, the name is the last field, after the date and time.
            Assert.Equal("busybox", listing.GetInfo("-rw-r--r--    1 root     root       544099 2012-10-12 13:36 busybox").Name);

            StreamDataList<Reminders> reminders = new StreamDataList<Reminders> { new Reminders(1, 5), new Reminders(2, 10) };
            byte[] written = Bytes(reminders);
            StreamDataList<Reminders> read = new StreamDataList<Reminders>();
            // Reading the written bytes back and writing them again must give the same bytes, so
            // the round trip loses nothing.
            read.FromStream(new ByteReader(written));
            Assert.Equal(written, Bytes(read));
            DataPackage package = new DataPackage(7, reminders);
            // ToArray is private and is reached through reflection.
            byte[] sent = (byte[])typeof(DataPackage).GetMethod("ToArray", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(package, null);
            // In the package bytes, the int at offset 4 is the flag and the int at offset 8 is the
            // payload length plus 4. BitConverter reads both in the machine's byte order.
            Assert.Equal(new[] { (int)package.Flag, written.Length + 4 }, new[] { BitConverter.ToInt32(sent, 4), BitConverter.ToInt32(sent, 8) });
        }

        private static byte[] Bytes(IStreamData data)
        {
            // The stream is read with ToArray, which returns all written bytes whatever the
            // position.
            MemoryStream stream = new MemoryStream();
            data.ToStream(new ByteWriter(stream));
            return stream.ToArray();
        }

        [Fact]
        public void AHelperServiceThatDoesNotAnswerFailsTheMessagesAndTheOtherItemsGoOn()
        {
            // No device.ini lines here, so the phone lacks the DaemonInstalled entry that the
            // first test sets.
            PlugAndroid("Android_HT0002");
            // Passed by ref because the wizard can hand back a different folder. The assertions
            // read the folder it returns.
            string exportFolder = folder;
            Func<string> finished = ExportWhenOpen();

            DialogResult result = AndroidExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, PlatForm.Android,
                ExportOption.Book | ExportOption.Sms | ExportOption.Call | ExportOption.Calendar);

            Assert.Equal(DialogResult.OK, result);
            // The messages item is reported as not exported, with the helper service as its
            // reason, while the dialog still ends with OK.
            Assert.Contains("Not exported:\nMessages (The helper service on the phone does not answer", finished());
            Assert.False(File.Exists(Path.Combine(exportFolder, "SMS.dat")));
            Assert.Equal(2, Directory.GetFiles(Path.Combine(exportFolder, "Contact")).Length);
            Assert.Equal(3, File.ReadAllLines(Path.Combine(exportFolder, "CallHistory.dat")).Length);
            Assert.Equal(2, File.ReadAllLines(Path.Combine(exportFolder, "Calendar.dat")).Length);
            // GetFiles lists only files, so the Contact folder does not appear. The absence of
            // SMS.dat confirms that only the failed item is left out.
            Assert.Equal(new[] { "Calendar.dat", "CallHistory.dat" }, Directory.GetFiles(exportFolder).Select(Path.GetFileName).OrderBy(f => f));
        }
    }
}
