// Stand-in for the iPhone device service IPhoneService.API and for the phones it reaches over
// iTunes' MobileDevice library, which can't run here. Compiled into PriviZoMobileiPhone.dll (004).
// Each iPhone_<Serial> folder of the devices folder is a plugged-in phone: device.ini holds its
// values, the rest of the folder is its file system ("/var/mobile/x" is <folder>/var/mobile/x).
// See stubs/README.md.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Threading;
using PriviZo.Mobile.iPhone;

namespace IPhoneService.API
{
    /// <summary>The values of the current phone, each read from its device.ini.</summary>
    public static class IDevice
    {
        internal static StandInPhone Current
        {
            get { return DeviceManager.Instance.CurrentDevice as StandInPhone; }
        }

        private static string Value(string key)
        {
            StandInPhone phone = Current;
            return phone == null ? "" : phone.Value(key);
        }

        private static long Number(string key)
        {
            long value;
            return long.TryParse(Value(key), out value) ? value : 0;
        }

        public static string[] deviceGetAllVersion() { return Value("AllVersion").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries); }
        public static string[] deviceGetAllModelName() { return Value("AllModelName").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries); }
        // No iTunes is installed beside this stand-in.
        public static string grabiTunesVersion() { return ""; }
        public static int getConnMode() { return (int)DeviceManager.Instance.CurrentConnMode; }
        public static bool isConnected() { return Current != null && Current.IsConnected; }
        public static bool isJailbreaked() { return Current != null && Current.IsJailbreaked; }
        public static string getSerial() { return Current == null ? "" : Current.SerialNumber; }
        public static string getFirewireId() { return Value("FirewireId"); }

        /// <summary>"4.2.1" gives 421, "3.0" gives 300.</summary>
        public static int VersionMapping(string version)
        {
            int number = 0, scale = 100;
            foreach (string part in (version ?? "").Split('.').Take(3))
            {
                int digit;
                int.TryParse(part, out digit);
                number += digit * scale;
                scale /= 10;
            }
            return number;
        }

        public static string grabVersion() { return Value("Version"); }
        public static string grabDevicePhoneName() { return Value("Name"); }
        public static string grabDeviceIMSI() { return Value("IMSI"); }
        public static string grabDeviceDescriptor() { return (Value("Name") + " " + Value("DeviceType") + " " + Value("Version")).Trim(); }
        public static string deviceDiskUsage() { return Value("DiskUsage"); }
        public static string grabPhoneCurrentLangLproj() { return Value("LangLproj"); }
        public static string mapDeviceTypeToWebPsys() { return Value("WebPsys"); }
        public static string grabDeviceType() { return Value("DeviceType"); }
        public static string grabDeviceModelName() { return Value("ModelName"); }
        public static string grabDeviceHardwareModel() { return Value("HardwareModel"); }
        public static string grabDeviceModel() { return Value("Model"); }
        public static string grabDeviceRegionInfo() { return Value("RegionInfo"); }
        public static string grabBluetoothMAC() { return Value("BluetoothMAC"); }
        public static string grabDeviceUUID() { return Value("UUID"); }
        public static long grabBBEcid() { return Number("ECID"); }
        public static string grabDeviceBBSerialNumber() { return Value("BBSerialNumber"); }
        public static long grabDeviceBBGoldCertId() { return Number("BBGoldCertId"); }
        public static string grabDeviceICCID() { return Value("ICCID"); }
        public static string grabDeviceBBVersion() { return Value("BasebandVersion"); }
        public static string grabDeviceBuildVersion() { return Value("BuildVersion"); }
        public static string grabDeviceFirmwareVersion() { return Value("FirmwareVersion"); }
        public static bool isDaemonInstalled() { return Current != null && Current.IsDaemonInstalled; }
    }

    /// <summary>The current phone's file system and its daemon.</summary>
    public static class AFCApplication
    {
        public static bool CheckDaemonInst() { return IDevice.isDaemonInstalled(); }

        private static string Local(string phonePath)
        {
            StandInPhone phone = IDevice.Current;
            if (phone == null) throw new IOException("No iPhone is connected.");
            return Path.Combine(phone.Folder, phonePath.Replace('\\', '/').TrimStart('/'));
        }

        /// <summary>The daemon writes each command it gets to daemon.log; a phone without it refuses.</summary>
        public static bool ExecuteCmd(string cmd, string parameters, ref string returnvalue, int timeOut)
        {
            if (!IDevice.isDaemonInstalled()) return false;
            File.AppendAllText(Path.Combine(IDevice.Current.Folder, "daemon.log"), (cmd + " " + parameters).Trim() + Environment.NewLine);
            returnvalue = "";
            return true;
        }

        public static string[] GetDirectories(string path)
        {
            return Directory.GetDirectories(Local(path)).Select(Path.GetFileName).ToArray();
        }

        public static string[] GetFiles(string path)
        {
            return Directory.GetFiles(Local(path)).Select(Path.GetFileName).ToArray();
        }

        public static long FileSize(string path)
        {
            return new FileInfo(Local(path)).Length;
        }

        public static bool ScanDir(string path, ref int fileCount, ref long totalSize)
        {
            string dir = Local(path);
            if (!Directory.Exists(dir)) return false;
            foreach (string file in Directory.GetFiles(dir, "*", SearchOption.AllDirectories))
            {
                fileCount++;
                totalSize += new FileInfo(file).Length;
            }
            return true;
        }

        /// <summary>Copies a file or a folder into the phone folder <paramref name="destination"/>; FileList gets the phone paths.</summary>
        public static bool CopyToPhone(string source, string destination, ref List<string> FileList)
        {
            return Copy(source, Local(destination), destination, ref FileList);
        }

        /// <summary>Copies a phone file or folder into the PC folder <paramref name="destination"/>; FileList gets the PC paths.</summary>
        public static bool DownFromPhone(string source, string destination, ref List<string> FileList)
        {
            return Copy(Local(source), destination, destination, ref FileList);
        }

        private static bool Copy(string from, string to, string reported, ref List<string> FileList)
        {
            if (FileList == null) FileList = new List<string>();
            if (!File.Exists(from) && !Directory.Exists(from)) return false;
            string name = Path.GetFileName(from.TrimEnd('/', Path.DirectorySeparatorChar));
            string target = Path.Combine(to, name);
            Directory.CreateDirectory(to);
            if (File.Exists(from))
            {
                File.Copy(from, target, true);
                FileList.Add(reported.TrimEnd('/') + "/" + name);
                return true;
            }
            foreach (string entry in Directory.GetFileSystemEntries(from))
            {
                if (!Copy(entry, target, reported.TrimEnd('/') + "/" + name, ref FileList)) return false;
            }
            Directory.CreateDirectory(target);
            return true;
        }
    }

    /// <summary>Watches the devices folder and reports iPhone_ folders that appear or go.</summary>
    public static class Notifications
    {
        private static Timer timer;
        private static readonly Dictionary<string, StandInPhone> plugged = new Dictionary<string, StandInPhone>();

        /// <summary>The devices folder: the setting DevicesFolder, relative to the program's folder, default Devices.</summary>
        public static string DevicesFolder
        {
            get
            {
                string folder = ConfigurationManager.AppSettings["DevicesFolder"] ?? "Devices";
                return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder);
            }
        }

        /// <summary>Reports the phones already plugged in at once, then every change within half a second.</summary>
        public static void Subscribe(Action<iDevice> connected, Action<iDevice> disconnected)
        {
            Scan(connected, disconnected);
            timer = new Timer(_ => Scan(connected, disconnected), null, 500, 500);
        }

        private static void Scan(Action<iDevice> connected, Action<iDevice> disconnected)
        {
            lock (plugged)
            {
                string root = DevicesFolder;
                string[] folders = Directory.Exists(root) ? Directory.GetDirectories(root, "iPhone_*") : new string[0];
                foreach (string gone in plugged.Keys.Except(folders).ToList())
                {
                    StandInPhone phone = plugged[gone];
                    plugged.Remove(gone);
                    disconnected(phone);
                }
                foreach (string folder in folders.Except(plugged.Keys).OrderBy(f => Directory.GetCreationTimeUtc(f)).ToList())
                {
                    StandInPhone phone = new StandInPhone(folder);
                    plugged[folder] = phone;
                    connected(phone);
                }
            }
        }
    }

    /// <summary>One stand-in iPhone: its folder and the values of its device.ini.</summary>
    public class StandInPhone : PriviZo.Mobile.iPhone.iDevice
    {
        private Dictionary<string, string> values;

        public StandInPhone(string folder)
        {
            Folder = folder;
            values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            string ini = Path.Combine(folder, "device.ini");
            if (File.Exists(ini))
            {
                foreach (string line in File.ReadAllLines(ini))
                {
                    int eq = line.IndexOf('=');
                    if (eq > 0) values[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim();
                }
            }
        }

        public string Folder { get; private set; }

        public string Value(string key)
        {
            string value;
            return values != null && values.TryGetValue(key, out value) ? value : "";
        }

        private bool Flag(string key) { return Value(key).Equals("true", StringComparison.OrdinalIgnoreCase); }

        public override bool ConnectToPhone() { return IsConnected; }
        public override void DisconnectFromPhone() { }
        public override ConnectMode ConnectMode
        {
            get
            {
                ConnectMode mode;
                return Enum.TryParse(Value("Mode"), true, out mode) ? mode : ConnectMode.USB;
            }
        }
        public override bool IsConnected { get { return Directory.Exists(Folder); } }
        public override bool IsJailbreaked { get { return Flag("Jailbroken"); } }
        public override bool IsActivated { get { return Value("Activated") != "false"; } }
        public override string UUID { get { return Value("UUID"); } }
        public override string DeviceType { get { return Value("DeviceType"); } }
        public override string DeviceName { get { return Value("Name"); } }
        public override string SerialNumber { get { return Path.GetFileName(Folder).Substring("iPhone_".Length); } }
        public override int VersionNumber { get { return IDevice.VersionMapping(Version); } }
        public override string Version { get { return Value("Version"); } }
        public override bool IsDaemonInstalled { get { return Flag("DaemonInstalled"); } }
        public override bool Equals(PriviZo.Mobile.iPhone.iDevice obj) { return obj != null && obj.SerialNumber == SerialNumber; }
        public override string ToString() { return DeviceName; }
    }
}
