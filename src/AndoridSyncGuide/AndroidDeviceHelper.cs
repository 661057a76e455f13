/*
 * Tracks a single attached Android phone by listening to driver arrival and removal events from an
 * off-screen MSG_X window, attaching adb to the phone and raising OnAndroidConnect or
 * OnAndroidDisConnect. m_currentDriver holds the one phone in use and m_DeamonStarted follows it,
 * so any further phone is ignored until that one is removed. FindAttached covers a phone plugged
 * in before construction, and Close unhooks the events and disposes the window and adb.
 */
using System.Windows;
using System.Windows.Forms;
using System.Net.Sockets;
using DriverDetchor;

namespace AndoridSyncGuide
{
    public partial class AndroidDeviceHelper
    {
        public static string OMS_DEBUG_SERIAL_NO = "emulator-5554";
        private AndroidImplement adb;
        private string m_tmpFolder;
        private bool m_DeamonStarted;
        private string m_sourceSerialNo = string.Empty;
        private DriverDetchor.DriverInfo m_currentDriver = null;

        private MSG_X frmMsg;

        public AndroidDeviceHelper()
        {
            m_DeamonStarted = false;

            frmMsg = new MSG_X();
            // Placed at -2000,-2000 so the window exists and is shown but lies off the visible
            // screen.
            frmMsg.Location = new System.Drawing.Point(-2000, -2000);

            frmMsg.OnDriverDetch += new DoDriverDetchHandler(frmMsg_OnDriverDetch);
            frmMsg.OnDriverRemove += new DoDriverDetchHandler(frmMsg_OnDriverRemove);
            frmMsg.Show();

            /// 初始化ADB
            InitAdb();
        }

        public AndroidDeviceHelper(string sourceSerialNo, string tmpFolder):this()
        {
            m_sourceSerialNo = sourceSerialNo;
            m_tmpFolder = tmpFolder;
        }

        public event AndroidChanged OnAndroidConnect;
        public event AndroidChanged OnAndroidDisConnect;


        public AndroidInterface Adb
        {
            get
            {
                return adb;
            }
        }

        public bool DeamonStarted
        {
            get { return m_DeamonStarted; }
        }

        // adb 在程序目录下
        private void InitAdb()
        {
            ADB.AdbPath = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "adb.exe");
            adb = new AndroidImplement();
        }

        /// <summary>
        /// Attaches only Android drivers, only when no phone is current, and only if adb.Attach on
        /// the driver's serial succeeds; state is set before the event so handlers already see
        /// DeamonStarted true.
        /// </summary>
        private void frmMsg_OnDriverDetch(DriverInfo info)
        {
            if (info.DriverType == DriverType.Android && m_currentDriver == null && adb.Attach(info.Serial))
            {
                m_currentDriver = info;
                m_DeamonStarted = true;
                if (OnAndroidConnect != null) OnAndroidConnect(this, Connected(info, true));
            }
        }

        private void frmMsg_OnDriverRemove(DriverInfo info)
        {
            // Matches by Folder, so removal of any other device leaves the current phone attached.
            if (m_currentDriver != null && info.Folder == m_currentDriver.Folder)
            {
                m_currentDriver = null;
                m_DeamonStarted = false;
                adb.Detach();
                if (OnAndroidDisConnect != null) OnAndroidDisConnect(this, Connected(info, false));
            }
        }

        private static ConnectEventArgs Connected(DriverInfo info, bool isConnect)
        {
            ConnectEventArgs e = new ConnectEventArgs();
            e.IsConnect = isConnect;
            e.Serial = info.Serial;
            return e;
        }

        /// <summary>
        /// An Android phone attached already when the wizard opens.
        /// </summary>
        public bool FindAttached()
        {
            // Uses the first Android driver found and the same handler as a plug-in event; also
            // returns true when a phone was already current.
            DriverInfo info = DriverHelper.GetDrivers().Find(d => d.DriverType == DriverType.Android);
            if (info != null) frmMsg_OnDriverDetch(info);
            return m_currentDriver != null;
        }

        public void Close()
        {
            // New delegate instances still unhook the handlers, because delegates compare equal by
            // target and method.
            frmMsg.OnDriverDetch -= new DoDriverDetchHandler(frmMsg_OnDriverDetch);
            frmMsg.OnDriverRemove -= new DoDriverDetchHandler(frmMsg_OnDriverRemove);
            frmMsg.Dispose();
            adb.Dispose();
        }
    }
}
