using System.Runtime.InteropServices;

namespace SymbianDevice
{
    public delegate void WatcherResultCallBack(CommandResult result);

    // ConnAPI's file-system notification: function, state, bytes transferred, bytes in all.
    [UnmanagedFunctionPointer(CallingConvention.StdCall)]
    public delegate uint PFN_CONA_FS_CALLBACK(uint dwFSFunction, uint dwState, uint dwTransferredBytes, uint dwAllBytes);

    // ConnAPI's device-manager notifications (IDMAPIDeviceNotify).
    [UnmanagedFunctionPointer(CallingConvention.StdCall)]
    public delegate void OnDeviceListUpdated();

    [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
    public delegate void OnDeviceAdded(string pstrSN, uint dwStatus);

    [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
    public delegate void OnDeviceRemoved(string pstrSN, uint dwStatus);

    [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
    public delegate void OnDeviceUpdated(string pstrSN, uint dwStatus);

    public delegate void VoidCallDelegate();

    public delegate void ServerCheckCallDelegate(ServerCheckState state);

    public delegate void OnConnected(bool isOK);

    public delegate void ConnectingHandle();

    public delegate bool BoolHandle();

    /// <summary>A file transfer with the phone in progress.</summary>
    public class DataTransfering
    {
    }
}
