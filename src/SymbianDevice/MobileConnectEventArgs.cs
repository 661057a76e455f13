/*
 * Carries a phone's connection flag, name, version and serial to event handlers. Each property
 * only sets its field; the empty constructor leaves them at defaults.
 */
using System;


namespace SymbianDevice
{
    /// <summary>
    /// 手机连接事件参数类
    /// </summary>
    public class MobileConnectEventArgs : EventArgs
    { 
        private bool isConnect;
        public bool IsConnect { set { isConnect = value; } }

        private string name;
        public string Name { set { name = value; } }

        private string version;
        public string Version { set { version = value; } }

        private string serial;
        public string Serial { set { serial = value; } }
        public MobileConnectEventArgs() { }
    }
}
