/*
 * Forms the shared base for a device file system reached over a native file-service connection. It
 * keeps the connection handle and the owning device, and its public helpers forward to fuller
 * overloads with default arguments. Size and listing calls start from per-path file information
 * that GetFileInfo returns.
 */
using System;
using System.Collections.Generic;
using System.Net.Sockets;

namespace PriviZo.Mobile.iPhone.USB
{
    public abstract partial class AFCFileSystemBase : IDeviceFileSystem
    {
        /// <summary>
        /// Selects which entries a listing keeps; GetFileInfos(path) asks for All.
        /// </summary>
        private enum GetType
        {
            Files,
            Dirs,
            All
        }

        private nint afchandle = IntPtr.Zero;
        private iDevice device = null;
        private bool isConnected = false;

        internal AFCFileSystemBase(nint afchandle, iDevice device)
        {
            this.afchandle = afchandle;
            this.device = device;
        }

        internal nint AFCHandle
        {
            get { return this.afchandle; }
            set { this.afchandle = value; }
        }

        public bool IsConnected
        {
            get; set;
        }

        public abstract string RootDirectory { get;}

        public bool CopyToPhone(string sourceOnComputer, string destinationOniPhone, ref List<string> FileList)
        {
            // Passes null for the two extra arguments; FileList is passed by reference, so the
            // callee may replace the caller's list.
            return CopyToPhone(sourceOnComputer, destinationOniPhone, null, null, ref FileList);
        }

        public bool DownFromPhone(string sourceOniPhone, string destinationOnComputer, ref List<string> FileList)
        {
            return DownFromPhone(sourceOniPhone, destinationOnComputer, null, null, ref FileList);
        }

        public long FileSize(string path)
        {
            // A path whose info lacks st_size reports 0, because iPhoneFileInfo.Size falls back to
            // that value.
            return this.GetFileInfo(path).Size;
        }

        private void GetSize(string path, ref long size)
        {
            // Looks the path up once and hands the resulting info to the overload that updates
            // size through the reference.
            this.GetSize(this.GetFileInfo(path), ref size);
        }

        public List<iPhoneFileInfo> GetFileInfos(string path)
        {
            return this.GetFileInfos(path, GetType.All);
        }

        public string[] GetFiles(string path)
        {
            return GetFiles(path, false);
        }
    }
}
