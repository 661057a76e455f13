/*
 * Describes one device reported by adb: its serial, whether it is an emulator, and its connection
 * state parsed from the status word that adb devices prints. The phone's name, platform, mode and
 * culture are filled in separately through internal setters.
 */
namespace AndoridSyncGuide
{
    public partial class AndroidDevice : Device
    {
        /// <summary>
        /// Unanchored, so it matches anywhere in the serial: "emulator-5554" counts as an emulator,
        /// "HT12345" does not.
        /// </summary>
        private static string REGEX_MATCHER = "emulator-\\d+";
        private string mSerial;

        public enum DeviceStatus
        {
            Offline,
            Online,
            Unknown
        }

        private DeviceStatus mStatus = DeviceStatus.Unknown;

        public AndroidDevice(string serial, string status)
        {
            mDeviceId = serial;
            mIsEmulator = CheckIsEmulator(serial);
            mSerial = serial;
            mStatus = ParseStatus(status);
        }

        /// <summary>
        /// Id and emulator flag come from baseDevice, not from serial, so Serial and DeviceId may
        /// differ.
        /// </summary>
        public AndroidDevice(Device baseDevice, string serial, string status)
        {
            mDeviceId = baseDevice.DeviceId;
            mIsEmulator = baseDevice.IsEmulator;
            mSerial = serial;
            mStatus = ParseStatus(status);
        }

        public string Serial
        {
            get { return mSerial; }
        }

        public DeviceStatus Status
        {
            get { return mStatus; }
        }

        public static bool CheckIsEmulator(string serial)
        {
            return System.Text.RegularExpressions.Regex.IsMatch(serial, REGEX_MATCHER);
        }

        // adb devices 的状态: device 或 offline
        public static DeviceStatus ParseStatus(string status)
        {
            // A null or unexpected word, such as "unauthorized", falls to Unknown.
            switch (status)
            {
                case "device": return DeviceStatus.Online;
                case "offline": return DeviceStatus.Offline;
                default: return DeviceStatus.Unknown;
            }
        }

        /// <summary>
        /// Offline and Unknown both count as not connected.
        /// </summary>
        public bool IsConnected
        {
            get { return mStatus == DeviceStatus.Online; }
        }

        // 以下取自手机的属性 (getprop)
        public string DeviceName { get; internal set; }
        public string DevicePlatform { get; internal set; }
        public string DeviceMode { get; internal set; }
        public string DeviceCulture { get; internal set; }
    }
}
