/*
 * Tests iPhoneInterface against simulated phones from the Devices helper. Each test plugs a named
 * device with Key=Value properties, waits until the interface reports a connection, then checks
 * what it exposes. The constructor unplugs everything first and waits for a disconnect, so every
 * test starts with no phone attached.
 */
using System.Collections.Generic;
using System.IO;
using PriviZo.Mobile.iPhone;
using Xunit;

namespace Backend.Tests
{
    /// <summary>
    /// Tests in one xUnit collection never run in parallel, and Devices is state they all share.
    /// </summary>
    [Collection("Devices")]
    public class iPhoneTests
    {
        private readonly iPhoneInterface iphone;

        public iPhoneTests()
        {
            // Unplugging before creating the interface means it never starts with a device left
            // over from an earlier test.
            Devices.UnplugAll();
            iphone = new iPhoneInterface();
            Devices.WaitFor(() => !iphone.IsConnected);
        }

        [Fact]
        public void ConnectedPhoneIsSeenWithItsValues()
        {
            Devices.Plug("iPhone_A100", "Name=Test phone", "Version=4.2.1", "DeviceType=iPhone3,1", "FirmwareVersion=5.0.1");
            Devices.WaitFor(() => iphone.IsConnected);

            // The serial is the part of the device name after the underscore, so "iPhone_A100"
            // gives "A100".
            Assert.Equal("A100", iphone.Serial);
            // The version digits are joined into one number: "4.2.1" gives 421.
            Assert.Equal(421, iphone.VersionNumber);
            Assert.Equal(new System.Drawing.Size(960, 640), iphone.Resolution);
            Assert.Equal(ConnectMode.Normal, iphone.ConnectMode);
            Assert.Equal("/private/var/mobile/Library/AddressBook", iphone.CommonPath.AddressBook_Folder);
        }

        [Fact]
        public void RecoveryModeAndOldFirmwareAreTold()
        {
            Devices.Plug("iPhone_R1", "Version=1.1.2", "Mode=Recovery");
            Devices.WaitFor(() => iphone.IsConnected);

            Assert.Equal(ConnectMode.Recovery, iphone.ConnectMode);
            Assert.Equal(112, iphone.VersionNumber);
            // With this recovery-mode, 1.1.2 device, the address book path is expected under root,
            // not mobile.
            Assert.Equal("/private/var/root/Library/AddressBook", iphone.CommonPath.AddressBook_Folder);
        }

        [Fact]
        public void SecondPhoneRaisesDeviceChangedAndUnplugGoesBack()
        {
            Devices.Plug("iPhone_A100", "Version=4.0");
            Devices.WaitFor(() => iphone.IsConnected);
            var seen = new List<NotificationMessage>();
            string serialWhenChanged = null;
            // The handler locks the list because the event may arrive on another thread, and ??
            // keeps only the serial seen at the first event.
            iphone.ConnectEvent += (sender, args) => { lock (seen) { seen.Add(args); } serialWhenChanged = serialWhenChanged ?? iphone.Serial; };

            Devices.Plug("iPhone_B200", "Version=5.0");
            Devices.WaitFor(() => { lock (seen) return seen.Count == 1; });
            Assert.Equal(ConnectNotificationMessage.DeviceChanged, seen[0].Message);
            Assert.Equal(ConnectMode.Normal, seen[0].ConnectMode);
            // By the time DeviceChanged is raised, Serial already reports the second phone.
            Assert.Equal("B200", serialWhenChanged);

            Devices.Unplug("iPhone_B200");
            Devices.WaitFor(() => { lock (seen) return seen.Count == 2; });
            Assert.Equal(ConnectNotificationMessage.Disconnected, seen[1].Message);
            // Once the second phone is unplugged, the interface falls back to the first one.
            Assert.Equal("A100", iphone.Serial);
        }

        [Fact]
        public void FilesAreListedSizedAndCopiedOnThePhoneFolder()
        {
            // Plug returns a local folder that stands for the phone's root, so files written there
            // show up under the phone's paths.
            string phone = Devices.Plug("iPhone_F1", "Version=4.0");
            Directory.CreateDirectory(Path.Combine(phone, "var/mobile/News/sport/today"));
            File.WriteAllText(Path.Combine(phone, "var/mobile/News/sport/today/a(2010-01-02 10_30_00).html"), "12345");
            Devices.WaitFor(() => iphone.IsConnected);

            // Only the folder name is returned, not the full path.
            Assert.Equal(new[] { "sport" }, iphone.GetDirectories("/var/mobile/News/"));
            Assert.Equal(new[] { "a(2010-01-02 10_30_00).html" }, iphone.GetFiles("/var/mobile/News/sport/today/"));
            Assert.Equal(5, iphone.FileSize("/var/mobile/News/sport/today/a(2010-01-02 10_30_00).html"));

            string local = Path.Combine(Path.GetTempPath(), "iPhoneTests", "Contact");
            // Clearing the folder keeps files from earlier runs out of the copied list.
            if (Directory.Exists(local)) Directory.Delete(local, true);
            Directory.CreateDirectory(local);
            File.WriteAllText(Path.Combine(local, "1.vcf"), "BEGIN:VCARD");
            var copied = new List<string>();
            Assert.True(iphone.CopyToPhone(local, "/var/mobile/Import", ref copied));
            // The local folder's name, Contact, is kept under the target path.
            Assert.Equal(new[] { "/var/mobile/Import/Contact/1.vcf" }, copied);
            Assert.Equal("BEGIN:VCARD", File.ReadAllText(Path.Combine(phone, "var/mobile/Import/Contact/1.vcf")));

            string back = Path.Combine(Path.GetTempPath(), "iPhoneTests", "Back");
            var downloaded = new List<string>();
            Assert.True(iphone.DownFromPhone("/var/mobile/News/sport", back, ref downloaded));
            Assert.Equal("12345", File.ReadAllText(Path.Combine(back, "sport", "today", "a(2010-01-02 10_30_00).html")));
            // A source folder that doesn't exist makes the download return false.
            Assert.False(iphone.DownFromPhone("/var/mobile/Missing", back, ref downloaded));
        }
    }
}
