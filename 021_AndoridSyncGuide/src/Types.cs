using System;
using System.ComponentModel;

namespace AndoridSyncGuide
{
    public enum PlatForm
    {
        iPhone = 1,
        WM = 2,
        Android = 3,
        Symbain = 4,
        Mac = 5
    }

    [Flags]
    public enum ExportOption
    {
        AddressBook = 1,
        MSG = 2,
        CallHistory = 4,
        eBook = 8,
        Application = 16,
        Calendar = 32,
        Note = 64,
        Task = 128,
        Music = 256,
        Photo = 512,
        Book = AddressBook,
        Sms = MSG,
        Call = CallHistory,
        All = AddressBook | MSG | CallHistory | eBook | Application | Calendar | Note | Task | Music | Photo
    }

    public enum Platform
    {
        Android
    }

    public enum ErrorCode
    {
        Success
    }

    /// <summary>One item the wizard moves from the phone: contacts, SMS, calendar ...</summary>
    public interface SyncInterface
    {
        event EventHandler<SyncProgressEventArgs> SyncProgress;
        event EventHandler<SyncCompletedEventArgs> SyncCompleted;
        bool Export();
        bool Import();
    }

    /// <summary>The Android phone as the sync items reach it.</summary>
    public interface AndroidInterface
    {
        event EventHandler Connect;
        bool IsConnected { get; }
        string Serial { get; }
    }

    public interface IDeviceInfo
    {
    }

    public interface IApplication
    {
    }

    public interface IFileManager
    {
    }

    public interface IAPKManager
    {
    }

    public interface IProcessManager
    {
    }

    public interface IChannelManager
    {
    }

    public interface IAndroidDriver
    {
    }

    /// <summary>The helper daemon running on the phone.</summary>
    public class AndroidDeamonProcess
    {
    }

    public delegate void AndroidChanged(object sender, ConnectEventArgs e);

    public delegate void ServerMessageDelegate(string message);

    public delegate void RecieveDataDelegate(byte[] data);

    public delegate void ProgressReportDelegate(long done, long total);

    public delegate void RunAnimate();
}
