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
        Success,
        TransferFailed
    }

    /// <summary>What a sync item moves through the helper service's channel.</summary>
    public enum BusinessType
    {
        Sms = 1
    }

    [Flags]
    public enum PackageFlag
    {
        ExceptionEnabled = 1,
        StreamEnabled = 2
    }

    public enum ActionState
    {
        UnChanged
    }

    public enum ActionType
    {
        None
    }

    public enum MethodKind
    {
        Email
    }

    /// <summary>The phone's email types (the contacts provider's data2 values).</summary>
    public enum EmailType
    {
        Custom = 0,
        Home = 1,
        Work = 2,
        Other = 3,
        Mobile = 4
    }

    /// <summary>SMS type column: 1 is the inbox, every other value was sent.</summary>
    public enum SmsType
    {
        Inbox = 1,
        Sent = 2
    }

    public enum State
    {
        Normal
    }

    public enum RepeatTypes
    {
        None
    }

    public enum TransferResult
    {
        Success,
        Failed
    }

    /// <summary>A row of the phone's database or helper service, written to and read from a stream.</summary>
    public interface IStreamData
    {
        void ToStream(ByteWriter writer);
        void FromStream(ByteReader reader);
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
        IFileManager FileManager { get; }
        IChannelManager ChannelManager { get; }
    }

    public interface IDeviceInfo
    {
    }

    public interface IApplication
    {
    }

    public interface IFileManager
    {
        /// <summary>Copies the phone's file remote to local; throws if the phone refuses.</summary>
        void Pull(string remote, string local);
    }

    public interface IAPKManager
    {
    }

    public interface IProcessManager
    {
    }

    public interface IChannelManager
    {
        IChannel CreateChannel(BusinessType business);
    }

    public interface IChannel
    {
        ChannelException LastException { get; set; }
        T QueryEntities<T>(string tableName, string[] columns, string condition, string sort) where T : IStreamData;
    }

    public interface IFileInfoAnalyzer
    {
        AndroidFileInfo GetInfo(string item);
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

    public delegate void LoadNameCompletedEventHandler(object sender, EventArgs e);

    public delegate void DelSmsContextHander(object sender, EventArgs e);

    public delegate void DelNumberSmsInfoHander(object sender, EventArgs e);
}
