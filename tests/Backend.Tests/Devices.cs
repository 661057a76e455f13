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
            string folder = Path.Combine(Folder, kindAndSerial);
            Directory.CreateDirectory(folder + "_new");
            File.WriteAllLines(Path.Combine(folder + "_new", "device.ini"), iniLines);
            Directory.Move(folder + "_new", folder);
            return folder;
        }

        public static void Unplug(string kindAndSerial)
        {
            string folder = Path.Combine(Folder, kindAndSerial);
            if (Directory.Exists(folder)) Directory.Delete(folder, true);
        }

        public static void UnplugAll()
        {
            if (Directory.Exists(Folder)) Directory.Delete(Folder, true);
            Directory.CreateDirectory(Folder);
        }

        public static void WaitFor(Func<bool> condition)
        {
            for (int i = 0; i < 100 && !condition(); i++)
            {
                System.Windows.Forms.Application.DoEvents();
                Thread.Sleep(100);
            }
            Xunit.Assert.True(condition(), "timed out");
        }
    }
}
