/*
 * Form subclass holding the state for background update work. That state includes a
 * System.Timers.Timer, a lock object paired with a running flag, paths on the phone and locally,
 * and P/Invoke declarations for window lookup and a native encrypt and decrypt pair. UpdateFail
 * stamps the time of the latest error, and ShowMenuForm builds the score display through the held
 * CallShowUpdateForm.
 */
using System;
using System.Text;
using System.Windows.Forms;
using iPhone.DB.SQLite;
using iPhone.DB.Utility;
using System.Runtime.InteropServices;
using iPhone;
using iPhone.Function;
using iPhone.UI.Tools;
using System.Data.SQLite;
using iPhone.DB;
using iPhone.Net.Xml;

namespace PriviZo.Functions.CallShow
{
    public class CallShowUpdateManager : Form
    {
        #region 生成的代码
        /// <summary>
        /// Static, so one reference is shared by the whole process rather than per instance.
        /// </summary>
        private static CallShowUpdateManager callShowUpdateManager;
        private CallShowUpdateForm callShowUpdateForm;
        /// <summary>
        /// 计时器，主要用于触发后台程序开始工作
        /// </summary>
        public System.Timers.Timer DealTimer;

        /// <summary>
        /// 程序是否存在其他窗口
        /// </summary>
        private bool existOtherForms = false;
        /// <summary>
        /// 最后一次出错时间，需要在窗口显示3个小时后，有出错才提示用户
        /// </summary>
        private DateTime lasterrortime = DateTime.Now;

        /// <summary>
        /// System.Timers.Timer raises Elapsed on thread-pool threads unless SynchronizingObject is
        /// set. Shared flags such as running therefore need this lock, and calls into the form need
        /// Invoke.
        /// </summary>
        private object runningLock = new object();
        private bool running = false;

        private string dbpathOnPhone;
        private string dbpathOnLocal;

        private string frequencepathOnPhone;
        private string frequencepathOnLocal;

        /// <summary>
        /// Win32 FindWindow returns IntPtr.Zero when no top-level window matches; a null argument
        /// leaves that part of the match open.
        /// </summary>
        [DllImport("User32.dll", EntryPoint = "FindWindow")]
        private static extern IntPtr FindWindow(string lpClassName, string lpWindowName);
        /// <summary>
        /// The StringBuilder is marshaled as a caller-owned output buffer, so give it enough
        /// capacity before the call; the native side cannot grow it.
        /// </summary>
        [DllImport("InfoEncript.dll")]
        public static extern int InfoEncrypt(string strInput, StringBuilder strOutput, bool isNeedRandom);
        [DllImport("InfoEncript.dll")]
        public static extern int InfoDecrypt(string strInput, StringBuilder strOutput);
        #endregion 生成的代码
        /// <summary>
        /// 当升级出错时候调用
        /// </summary>
        public void UpdateFail()
        {
            lasterrortime = DateTime.Now;
        }
        /// <summary>
        /// 线程，创建本地分数显示界面
        /// </summary>
        private void ShowMenuForm()
        {
            //构造分数显示的界面
            callShowUpdateForm.LoadForm();
        }

        /// <summary>
        /// Static lock object, shared by every instance of the manager.
        /// </summary>
        private static readonly object lockManage = new object();
        private CallShowUpdate csu = null;
    }
}
