/*
 * Tests the move of an old phone's data onto the target iPhone. It covers how the old device's
 * kind is chosen, the confirm path for an old iPhone, an S60 phone and no phone at all, and the
 * manual choice path for Windows Mobile and S60 phones with a web backup. The constructor unplugs
 * everything, creates the iPhone interface and plugs iPhone_TARGET, waiting for zero and then one
 * device, so each test starts with the target alone. Tests open the feature's window through
 * reflection, arm answers for the modal windows before the click that opens them, and then check
 * the files under the target's Data folder and the backup folder.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DriverDetchor;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    [Collection("Devices")]
    public partial class DataTransportTests
    {
        /// <summary>
        /// The feature's types are internal or non-public, so they are reached by name from this
        /// assembly.
        /// </summary>
        private static readonly Assembly DataTransport = typeof(PriviZo.Functions.DataTransport.AutoConnectForm).Assembly;
        private readonly iPhoneInterface iphone;
        private readonly ResourceInterface resource = new ResourceInterface(Wizards.LangFile);

        public DataTransportTests()
        {
            Devices.UnplugAll();
            iphone = new iPhoneInterface();
            // Waiting for zero before plugging makes the later count of one mean the target has
            // been seen.
            Devices.WaitFor(() => DeviceManager.Instance.Devices.Length == 0);
            Devices.Plug("iPhone_TARGET", "Version=4.2.1");
            Devices.WaitFor(() => DeviceManager.Instance.Devices.Length == 1);
        }

        private static Tuple<int, DriverInfo> OldDeviceType(int lastType)
        {
            // Calls the private static GetOldDeviceType with the last kind used. It then reads the
            // public fields Type and DriverInfo of whatever object comes back.
            object result = DataTransport.GetType("PriviZo.Functions.DataTransport.DataTransportHelper")
                .GetMethod("GetOldDeviceType", BindingFlags.Static | BindingFlags.NonPublic).Invoke(null, new object[] { lastType });
            return Tuple.Create((int)result.GetType().GetField("Type").GetValue(result), (DriverInfo)result.GetType().GetField("DriverInfo").GetValue(result));
        }

        private Form OpenAutoConnectForm()
        {
            // The entry is built through its constructor, with non-public constructors allowed,
            // from the iPhone interface and the resource.
            ndFunInterface entry = (ndFunInterface)Activator.CreateInstance(DataTransport.GetType("PriviZo.Functions.DataTransport.DataTransportEntry"),
                BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { iphone, resource }, null);
            Form form = entry.ShowForm();
            // Pumps messages once so the shown window has handled its first events before the test
            // clicks.
            Application.DoEvents();
            return form;
        }

        /// <summary>Opens the move and chooses the old phone by hand; hands back the choice window.</summary>
        private Form OpenManualChoice()
        {
            // After the manual choose click, exactly one choice window must be open, or Single
            // throws.
            Wizards.Click(Wizards.Field<Control>(OpenAutoConnectForm(), "btnManualChoose"));
            return Application.OpenForms.OfType<PriviZo.Functions.DataTransport.SelectConnectForm>().Single();
        }

        [Fact]
        public void OldDeviceTypeFindsEachKindAndPrefersTheLastOne()
        {
            // With only the target attached, no old device is found and the kind is 0.
            Assert.Equal(0, OldDeviceType(0).Item1);

            Devices.Plug("Android_A1");
            Devices.Plug("WM_W1");
            // With two kinds attached and no last kind, kind 3 is chosen. Given last kind 2, that
            // kind is kept while such a phone is still attached.
            Assert.Equal(3, OldDeviceType(0).Item1);
            Assert.Equal(2, OldDeviceType(2).Item1);

            Devices.Plug("S40_N1");
            // The S40 case also hands back driver information, which DriverHelper must recognise
            // as S40.
            Tuple<int, DriverInfo> nokia = OldDeviceType(4);
            Assert.Equal(4, nokia.Item1);
            Assert.True(DriverHelper.IsS40(nokia.Item2));

            Devices.Plug("iPhone_OLD", "Version=3.1.3");
            // The old iPhone counts only once the device manager sees two devices, so the wait
            // comes before the kind is asked for.
            Devices.WaitFor(() => DeviceManager.Instance.Devices.Length == 2);
            Assert.Equal(1, OldDeviceType(1).Item1);
            Devices.Unplug("Android_A1");
            Assert.Equal(1, OldDeviceType(3).Item1);    // gone: the phone attached first wins
        }

        [Fact]
        public void ConfirmMovesTheOldiPhonesDataOntoTheTarget()
        {
            Form form = OpenAutoConnectForm();
            string old = Devices.Plug("iPhone_OLD", "Version=3.1.3");
            Directory.CreateDirectory(Path.Combine(old, "Data", "Contact"));
            // Content without a trailing newline lets the target file be compared exactly.
            File.WriteAllText(Path.Combine(old, "Data", "Contact", "1.vcf"), "BEGIN:VCARD\nFN:Ann\nEND:VCARD");
            File.WriteAllText(Path.Combine(old, "Data", "SMS.dat"), "+100|hello");
            Label lblOldPhone = Wizards.Field<Label>(form, "lblOldPhone");
            Devices.WaitFor(() => lblOldPhone.Text == resource.Language.GetString("DataTransport.Message.Sure"));

            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm");
            Wizards.Click(Wizards.Field<Control>(form, "btnSure"));

            Assert.Contains("SMS.dat", moved());
            string target = Path.Combine(Devices.Folder, "iPhone_TARGET", "Data");
            Assert.Equal("BEGIN:VCARD\nFN:Ann\nEND:VCARD", File.ReadAllText(Path.Combine(target, "Contact", "1.vcf")));
            Assert.Equal("+100|hello", File.ReadAllText(Path.Combine(target, "SMS.dat")));
            // A successful move closes and disposes the auto-connect window.
            Assert.True(form.IsDisposed);
        }

        [Fact]
        public void ConfirmMovesAnS60PhonesDataThroughItsAgentOntoTheTarget()
        {
            Form form = OpenAutoConnectForm();
            string s60 = Devices.PlugS60("S60_N95");
            Label lblOldPhone = Wizards.Field<Label>(form, "lblOldPhone");
            Devices.WaitFor(() => lblOldPhone.Text == resource.Language.GetString("DataTransport.Message.Sure"));

            // Answers the S60 export wizard: Next on the item choice panel, then Next on the
            // progress panel.
            Wizards.Drive<SymbianDevice.SymbianExportForm>(f => Wizards.ClickOn(f, "pnlChooseFuncItem", "btnNext"), f => Wizards.ClickOn(f, "pnlExportProgress", "btnNext"));
            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm");
            Wizards.Click(Wizards.Field<Control>(form, "btnSure"));

            Assert.Contains("Calendar.dat", moved());
            string target = Path.Combine(Devices.Folder, "iPhone_TARGET", "Data");
            // The contact's file is renamed on the target, Ann.vcf becoming Ann Lee.vcf, but its
            // content must match byte for byte.
            Assert.Equal(File.ReadAllText(Path.Combine(s60, "Data", "Contact", "Ann.vcf")), File.ReadAllText(Path.Combine(target, "Contact", "Ann Lee.vcf")));
            foreach (string item in new[] { "SMS.dat", "CallHistory.dat", "Calendar.dat" })
            {
                Assert.Equal(File.ReadAllText(Path.Combine(s60, "Data", item)), File.ReadAllText(Path.Combine(target, item)));
            }
        }

        /// <summary>The web backup's folder, emptied.</summary>
        private static string EmptyWebBackup()
        {
            // Deleted but not recreated. The test later expects exactly one folder inside it, made
            // by the upload.
            string backup = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebBackup");
            if (Directory.Exists(backup)) Directory.Delete(backup, true);
            return backup;
        }

        /// <summary>Answers the import wizard: back up to the web too, and OK.</summary>
        private static void BackUp(Form import)
        {
            import.Controls.OfType<CheckBox>().Single().Checked = true;
            import.DialogResult = DialogResult.OK;
        }

        [Fact]
        public void ManualChoiceMovesAWindowsMobilePhonesDataAndBacksItUp()
        {
            Form select = OpenManualChoice();
            string wm = Devices.Plug("WM_W1");
            Directory.CreateDirectory(Path.Combine(wm, "Data"));
            File.WriteAllText(Path.Combine(wm, "Data", "Note.dat"), "buy milk");
            File.WriteAllText(Path.Combine(wm, "Data", "Calendar.dat"), "2010-01-02|dentist");
            string backup = EmptyWebBackup();

            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm", BackUp);
            // Clicking the Windows Mobile button runs the whole move and import, and returns once
            // the import window has been answered.
            Wizards.Click(Wizards.Field<Control>(select, "btn_ExportFromWM"));

            Assert.Contains("Note.dat", moved());
            Assert.Equal("buy milk", File.ReadAllText(Path.Combine(Devices.Folder, "iPhone_TARGET", "Data", "Note.dat")));
            // The web backup makes one folder, with a subfolder named Item plus each item's name
            // holding that item's file.
            string uploaded = Directory.GetDirectories(backup).Single();
            Assert.Equal("buy milk", File.ReadAllText(Path.Combine(uploaded, "ItemNote", "Note.dat")));
            Assert.Equal("2010-01-02|dentist", File.ReadAllText(Path.Combine(uploaded, "ItemCalendar", "Calendar.dat")));
        }

        [Fact]
        public void ManualChoiceMovesAnS60PhonesDataAndBacksItUp()
        {
            Form select = OpenManualChoice();
            string s60 = Devices.PlugS60("S60_N95");
            string backup = EmptyWebBackup();

            Wizards.Drive<SymbianDevice.SymbianExportForm>(f => Wizards.ClickOn(f, "pnlChooseFuncItem", "btnNext"), f => Wizards.ClickOn(f, "pnlExportProgress", "btnNext"));
            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm", BackUp);
            // The same S60 wizard answers as on the confirm path, reached here through the manual
            // choice button.
            Wizards.Click(Wizards.Field<Control>(select, "btn_ExportFromNokia"));

            Assert.Contains("Calendar.dat", moved());
            string uploaded = Directory.GetDirectories(backup).Single();
            Assert.Equal(File.ReadAllText(Path.Combine(s60, "Data", "SMS.dat")), File.ReadAllText(Path.Combine(uploaded, "ItemSMS", "SMS.dat")));
        }

        [Fact]
        public void ConfirmWithNoOldPhoneSaysSo()
        {
            Form form = OpenAutoConnectForm();
            // Armed before the click, because the message box blocks until it is answered. The
            // returned function gives the message's text.
            Func<string> message = Wizards.CloseWhenOpen("MessageBoxForm");
            Wizards.Click(Wizards.Field<Control>(form, "btnSure"));

            Assert.Equal(resource.Language.GetString("DataTransport.Message.NoPhone"), message());
            // The window must stay open when there is no phone to move from.
            Assert.False(form.IsDisposed);
            form.Close();
            Delegate connect = Wizards.Field<Delegate>(iphone, "ConnectEvent");    // the closed form no longer listens
            // A null event field means no handlers are attached, which passes as well.
            Assert.DoesNotContain(form, connect == null ? new object[0] : connect.GetInvocationList().Select(d => d.Target));
        }
    }
}
