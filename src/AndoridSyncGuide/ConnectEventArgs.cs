/*
 * Event arguments for connecting to an Android device: a connection flag, the device name, its
 * version and its serial. All are write-only, so handlers can set them but can't read them back
 * through these properties.
 */
using System;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 连接安卓设备的事件参数
    /// </summary>
    public class ConnectEventArgs : EventArgs
    {
        /// <summary>
        /// 是否连接的标志
        /// </summary>
        private bool isConnect;

        public bool IsConnect
        {
            set { isConnect = value; }
        }
        
        /// <summary>
        /// 安卓设备名
        /// </summary>
        private string name;

        public string Name
        {
            set { name = value; }
        }

        /// <summary>
        /// 安卓设备的版本
        /// </summary>
        private string version;

        public string Version
        {
            set { version = value; }
        }

        /// <summary>
        /// 设备序列号
        /// </summary>
        private string serial;

        public string Serial
        {
            set { serial = value; }
        }
    }
}
