/*
 * Declares enums shared across the iPhone layer for iTunes version, application kind, connection
 * mode and screen orientation, plus a read-only device-information contract. In iTunesVersionType,
 * ApplicationType and InterfaceOrientation the zero value is the first listed member, so an
 * unassigned field reads as iTunes92, User or LandScape rather than an Unknow value.
 */
using System;
using System.Windows.Forms;

namespace PriviZo.Mobile.iPhone
{
    public enum iTunesVersionType
    {
        iTunes92 = 0,
        iTunes91,
        iTunes82,
        iTunesOld,
        Unknow
    }

    public enum ApplicationType
    {
        User = 0,
        System,
        Internal,
        Any,
        Unknow
    }

    public enum ConnectMode
    {
        /// <summary>
        /// UnKnown is -1, so USB takes 0, WiFi 1 and Recovery 2; default(ConnectMode) is USB, not
        /// UnKnown.
        /// </summary>
        UnKnown = -1,
        USB,
        WiFi,
        Recovery,
        /// <summary>
        /// Normal is an alias with the same value as USB, so the two cannot both be case labels in
        /// one switch, and Enum.ToString on that value may print either name.
        /// </summary>
        Normal = USB
    }

    /// <summary>
    /// Every member is a get-only property, so callers can read device identity, firmware and
    /// hardware details through this interface but cannot set them.
    /// </summary>
    public interface IiDeviceInfo
    {
        string IMEI { get; }
        string IMSI { get; }
        string ICCID { get; }
        string PhoneNumber { get; }

        string Version { get; }
        int VersionNumber { get; }
        string FirmwareVersion { get; }

        string BluetoothMAC { get; }
        string WifiMac { get; }
        string HardwareModel { get; }
        string BasebandVersion { get; }
        Int64 BasebandGoldCertId { get; }

        string DeviceColor { get;  }
        string CPUArch { get; }
        string BetteryState { get; }
    }
}

namespace PriviZo.Mobile.iPhone.USB
{
    public enum InterfaceOrientation
    {
        LandScape = 0,
        Porttrait = 1
    }
}
