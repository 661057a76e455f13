/*
 * Stands in for phones being plugged and unplugged: each phone is a folder named by its kind and
 * serial under the folder the service watches, holding a device.ini and, for S60 phones, a Data
 * folder of sample items. WaitFor lets tests wait on the result while the UI thread keeps pumping
 * messages.
 */
using System;
using System.IO;
using System.Threading;

namespace Backend.Tests
{
    /// <summary>Plugs stand-in phones in and out by making and removing their folders (stubs/README.md).</summary>
    internal static class Devices
    {
        public static string Folder
        {
            get { return IPhoneService.API.Notifications.DevicesFolder; }
        }

        public static string Plug(string kindAndSerial, params string[] iniLines)
        {
            // kindAndSerial, such as "S40_3510", becomes the folder name. With no iniLines,
            // device.ini is written empty.
            string folder = Path.Combine(Folder, kindAndSerial);
            Directory.CreateDirectory(folder + "_new");
            File.WriteAllLines(Path.Combine(folder + "_new", "device.ini"), iniLines);
            // Everything is written under the "_new" name first, so the phone's folder appears
            // with its device.ini already inside. Directory.Move throws if a folder of that name
            // is already plugged in.
            Directory.Move(folder + "_new", folder);
            return folder;
        }

        /// <summary>Plugs in an S60 phone holding a contact, two messages, a call and a calendar entry.</summary>
        public static string PlugS60(string kindAndSerial, params string[] iniLines)
        {
            // The Data files are written after Plug has moved the folder into place.
            string folder = Plug(kindAndSerial, iniLines);
            string data = Path.Combine(folder, "Data");
            Directory.CreateDirectory(Path.Combine(data, "Contact"));
            File.WriteAllText(Path.Combine(data, "Contact", "Ann.vcf"), "BEGIN:VCARD\nVERSION:2.1\nN:Lee;Ann\nTEL;CELL:+100\nEMAIL:ann@example.com\nEND:VCARD\n");
            File.WriteAllText(Path.Combine(data, "SMS.dat"), "2010-01-02 10:30|+100|in|hello\n2010-01-02 10:31|+100|out|hi\n");
            File.WriteAllText(Path.Combine(data, "CallHistory.dat"), "2010-01-02 09:00|+100|missed|0\n");
            File.WriteAllText(Path.Combine(data, "Calendar.dat"), "2010-01-03|dentist\n");
            return folder;
        }

        public static void Unplug(string kindAndSerial)
        {
            string folder = Path.Combine(Folder, kindAndSerial);
            if (Directory.Exists(folder)) Directory.Delete(folder, true);
        }

        public static void UnplugAll()
        {
            // The watched folder is recreated empty, so it still exists after every phone is
            // removed.
            if (Directory.Exists(Folder)) Directory.Delete(Folder, true);
            Directory.CreateDirectory(Folder);
        }

        public static void WaitFor(Func<bool> condition)
        {
            // Polls at most 100 times with 100 ms sleeps, about 10 s. DoEvents lets timers and
            // UI-thread handlers run while the test waits. The condition is checked once more for
            // the final assertion.
            for (int i = 0; i < 100 && !condition(); i++)
            {
                System.Windows.Forms.Application.DoEvents();
                Thread.Sleep(100);
            }
            Xunit.Assert.True(condition(), "timed out");
        }
    }
}
