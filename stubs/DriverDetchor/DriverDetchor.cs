// Stand-in for DriverDetchor.dll, the Windows driver watcher that tells which phone's USB driver
// has just come or gone; Windows' device notifications can't be had here. Each folder of the
// devices folder (stubs/README.md) named <Kind>_<Serial> is an attached phone with its driver.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace DriverDetchor
{
    public enum DriverType
    {
        iPhone,
        WP7,
        Android,
        Symbian
    }

    public delegate void DoDriverDetchHandler(DriverInfo info);

    /// <summary>The driver of one attached phone.</summary>
    public class DriverInfo
    {
        public DriverInfo(string folder)
        {
            Folder = folder;
            string name = Path.GetFileName(folder);
            Kind = name.Substring(0, name.IndexOf('_'));
            Serial = name.Substring(name.IndexOf('_') + 1);
            DriverType = Kind == "iPhone" ? DriverType.iPhone : Kind == "WM" ? DriverType.WP7 : Kind == "Android" ? DriverType.Android : DriverType.Symbian;
            DeviceInfo = new DeviceInfo { DeviceType = Kind, HardwareId = Serial, AttachedTo = Path.GetDirectoryName(folder) };
        }

        public DriverType DriverType { get; private set; }

        /// <summary>iPhone, WM, Android, S60 or S40.</summary>
        public string Kind { get; private set; }

        public string Serial { get; private set; }

        /// <summary>The phone's folder in the devices folder.</summary>
        public string Folder { get; private set; }

        public DeviceInfo DeviceInfo { get; private set; }
    }

    /// <summary>
    /// The values by which a phone's connectivity library picks the phone: here its kind, its
    /// serial and the devices folder it is attached to.
    /// </summary>
    public class DeviceInfo
    {
        public string DeviceType { get; set; }
        public string HardwareId { get; set; }
        public string AttachedTo { get; set; }
    }

    public static class DriverHelper
    {
        private static readonly string[] Kinds = { "iPhone", "WM", "Android", "S60", "S40" };

        /// <summary>A Nokia driver of a Series 40 phone (the other Nokia phones are Symbian S60).</summary>
        public static bool IsS40(DriverInfo info)
        {
            return info != null && info.Kind == "S40";
        }

        /// <summary>The drivers of the phones attached now, oldest first.</summary>
        public static List<DriverInfo> GetDrivers()
        {
            string root = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings["DevicesFolder"] ?? "Devices");
            if (!Directory.Exists(root)) return new List<DriverInfo>();
            return Directory.GetDirectories(root)
                .Where(d => Kinds.Any(k => Path.GetFileName(d).StartsWith(k + "_")))
                .OrderBy(d => Directory.GetCreationTimeUtc(d))
                .Select(d => new DriverInfo(d)).ToList();
        }
    }

    /// <summary>
    /// The hidden window that receives the driver notifications. It raises OnDriverDetch for a
    /// phone attached after it was created and OnDriverRemove for one taken away, on the UI thread.
    /// </summary>
    public class MSG_X : Form
    {
        public event DoDriverDetchHandler OnDriverDetch;
        public event DoDriverDetchHandler OnDriverRemove;

        private readonly Timer m_timer = new Timer();
        private Dictionary<string, DriverInfo> m_attached;

        public MSG_X()
        {
            this.ShowInTaskbar = false;
            this.FormBorderStyle = FormBorderStyle.None;
            this.StartPosition = FormStartPosition.Manual;
            this.Size = new System.Drawing.Size(1, 1);
            m_attached = DriverHelper.GetDrivers().ToDictionary(d => d.Folder);
            m_timer.Interval = 500;
            m_timer.Tick += delegate { Scan(); };
            m_timer.Start();
        }

        private void Scan()
        {
            Dictionary<string, DriverInfo> now = DriverHelper.GetDrivers().ToDictionary(d => d.Folder);
            Dictionary<string, DriverInfo> before = m_attached;
            m_attached = now;
            foreach (DriverInfo gone in before.Values.Where(d => !now.ContainsKey(d.Folder)))
            {
                if (OnDriverRemove != null) OnDriverRemove(gone);
            }
            foreach (DriverInfo come in now.Values.Where(d => !before.ContainsKey(d.Folder)))
            {
                if (OnDriverDetch != null) OnDriverDetch(come);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) m_timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
