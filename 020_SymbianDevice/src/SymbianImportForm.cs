using System;
using System.Drawing;
using System.Windows.Forms;
using SymbianDevice.Forms;
using SymbianDevice.Utils;
using SymbianDevice.Controls;

namespace SymbianDevice
{
    public partial class SymbianImportForm : ndGuiForm
    {
        #region 定义
        /// <summary>
        /// 操作模式
        /// </summary>
        private enum OperMode
        {
            Normal,     //正常状态
            Excute,     //执行状态
            Finish,     //执行完毕
            DisConnect  //手机断开连接
        }

        /// <summary>
        /// 备份步骤
        /// </summary>
        private enum OperStep
        {
            /// <summary>
            /// The values skip 2, so the steps cannot be treated as a contiguous 1-based range.
            /// </summary>
            WaitingConnect = 1, //等待连接
            ImportProgress = 3, //正在恢复
            ImportFinish = 4    //恢复完毕
        }
        #endregion
        #region 定义变量
        private LanguageManager mLanguageManager = null;
        private Symbian ndSymbian = Symbian.Instance;
        private SyncManager mSyncManager = null;

        //判断是否是同一台手机
        private bool mIsSamePhone = false;
        private string mLastPhoneImei = string.Empty;

        private string ndFolder = string.Empty;
        //备份步骤
        private OperStep mCurrentOperStep = OperStep.WaitingConnect;
        /// <summary>
        /// The form starts as disconnected and switches to Normal only when the phone is already
        /// connected at construction.
        /// </summary>
        private OperMode mCurrentOperMode = OperMode.DisConnect;

        private bool mIsCancel = false;
        private bool mblnExport = false;
        #endregion

        public SymbianImportForm(string folderPath, string langFile)
        {
            InitializeComponent();
            // Set after InitializeComponent, so it replaces the 532x349 size from the designer.
            this.Size = new Size(700, 500);

            if (ndSymbian.IsConnected)
            {
                mCurrentOperMode = OperMode.Normal;

                // Even with a phone attached, the wizard still begins on the connect step.
                mCurrentOperStep = OperStep.WaitingConnect;
            }

            mLanguageManager = LanguageManager.GetInstance(langFile);

            ndFolder = folderPath;

            // The SyncManager creates ndFolder when it is missing; an empty path is ignored there.
            mSyncManager = new SyncManager(ndFolder);
        }

        /// <summary>
        /// This overload also records the IMEI of the last phone, presumably so the same-phone
        /// check can compare against it.
        /// </summary>
        public SymbianImportForm(string folderPath, string langFile, string imei)
        {
            InitializeComponent();
            this.Size = new Size(700, 500);

            if (ndSymbian.IsConnected)
            {
                mCurrentOperMode = OperMode.Normal;

                mCurrentOperStep = OperStep.WaitingConnect;
            }

            mLanguageManager = LanguageManager.GetInstance(langFile);

            mLastPhoneImei = imei;

            ndFolder = folderPath;

            mSyncManager = new SyncManager(ndFolder);
        }

        #region 实现

        /// <summary>
        /// 手机连接
        /// </summary>
        private void MobileConnect()
        {
            UpdateUIByOperMode(OperMode.Normal);
        }

        /// <summary>
        /// 手机未连接
        /// </summary>
        private void MobileDisConnect()
        {
            UpdateUIByOperMode(OperMode.DisConnect);
        }

        private void SymbianImportForm_Resize(object sender, EventArgs e)
        {
            // The window region is rebuilt from the background image on every resize, so the
            // shaped outline follows the new size.
            BitmapRegion.CreateControlRegion(this, this.ndGuiBackground);
        }

        private void btnMinimize_Click(object sender, EventArgs e)
        {
            this.WindowState = FormWindowState.Minimized;
        }

        #endregion


    }
}
