/*
 * Exposes install, archive and archive-removal calls for a USB device, each a one-line wrapper
 * that forwards to a longer overload or helper, and declares AppOperationProgress for progress
 * reports. The device is supplied through the write-only Device property.
 */
using System;
using System.Collections.Generic;
using System.ServiceProcess;


using PList;


namespace PriviZo.Mobile.iPhone.USB {
    public partial class InstallationProxyClient : IDisposable {
        private IntPtr installProxyHandle = IntPtr.Zero;
        private iPhoneUSB iDevice;

        internal iPhoneUSB Device {
            set { this.iDevice = value; }
        }

        public Dictionary<object, object> ArchivedAppInfos {
            get {
                // Returns null in every case, so any caller must handle a null dictionary.
                return null;
            }
        }

        public string ApplicationArchivesFolder {
            get { return "ApplicationArchives"; }
        }

        public event EventHandler<AppOperationProgressEventArgs> AppOperationProgress;


        /// <summary>
        /// 安装应用
        /// </summary>
        /// <returns>成功返回true，失败返回false</returns>
        public bool InstallApp(string path) {
            // The "Install" string selects the mode inside InstallORUpgradeApp, and null fills its
            // third argument.
            return this.InstallORUpgradeApp(path, "Install", null);
        }

        /// <summary>
        /// 归档应用
        /// </summary>
        /// <returns>成功返回true，失败返回false</returns>
        public bool ArchiveApplication(string bundleid, ArchiveMode mode) {
            return this.ArchiveApplication(bundleid, mode, false);
        }

        /// <summary>
        /// 移除归档应用
        /// </summary>
        /// <returns>成功返回true，失败返回false</returns>
        public bool RemoveArchive(string bundleid) {
            // Removal goes through the iTunes-interface helper and returns its result unchanged.
            return this.RemoveApplicationArchiveWithiTunesInterface(bundleid);
        }

        /// <summary>
        /// iTunes等客户端可以监听installer DataTransfer发送的回调
        /// </summary>
        private void PackDataTransferCallBack(IntPtr e) {

        }
    }
}
