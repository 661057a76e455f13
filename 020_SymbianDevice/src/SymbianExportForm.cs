using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using System.Windows.Forms;
using System.Data;
using ICSharpCode.SharpZipLib.Zip;
using GDIControlLib;
using GDIControlLib.Controls;
using GDIControlLib.Utils;
using GDIControlLib.Skins;
using SymbianDevice.Utils;
using SymbianDevice.Properties;
using SymbianDevice;
using SymbianDevice.Archive;
using SymbianDevice.CallLog;
using SymbianDevice.Calendar;
using SymbianDevice.Message;
using SymbianInstaller;

namespace SymbianDevice
{
    public partial class SymbianExportForm : BaseForm
    {
        private LanguageManager mLanguageManager;
        /// <summary>
        /// Static, so it is shared by every instance of this form.
        /// </summary>
        private static Symbian ndSymbian;
        private ResourceInfo currentResourceInfo;
        private GDIControlLib.Controls.RoundPanel ndPnlMain;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label1;
        private GDIControlLib.Controls.ProgressBar progress;
        private GDIControlLib.Controls.FadeButton btnNext;
        private GDIControlLib.Controls.FadeButton nd_btn_Cancel;
        private System.Windows.Forms.Panel pnlExportProgress;
        private System.Windows.Forms.PictureBox pbExportFinish;
        private System.Windows.Forms.Panel pnl1;
        private System.Windows.Forms.PictureBox pbTipsMissingDriver;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.Panel pnlChooseFuncItem;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.ListView lvwExport;
        private System.Windows.Forms.PictureBox pbChooseFuncItem;
        private System.Windows.Forms.Panel pnl_Bottom;
        private System.Windows.Forms.Label lblFAdded;
        private GDIControlLib.Controls.FadeButton btnSelectInv;
        private GDIControlLib.Controls.FadeButton btnSelectNon;
        private GDIControlLib.Controls.FadeButton btnSelectAll;
        private System.Windows.Forms.Label lblMain;
        private System.Windows.Forms.Label lblSub;
        private GDIControlLib.Controls.ProgressBar pgbMain;
        private GDIControlLib.Controls.ProgressBar pgbSub;
        private System.Windows.Forms.Panel pnlDisconnet;
        private System.Windows.Forms.Label lblStatus;
        private System.Windows.Forms.Label lblMessage;
        private System.Windows.Forms.Panel pnlTipsMissingDriver;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.ListView lvMissingDriver;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.Label lblDownloadTips;
        private System.Windows.Forms.Panel pnlDownloadAndCheckServer;
        private System.Windows.Forms.Panel pnlServerCheck;
        private System.Windows.Forms.PictureBox pbDownloadAndCheckServer;
        private System.Windows.Forms.Label lblWaitTips;
        private System.Windows.Forms.Panel pnlCheckServering;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label lblCompatibility;
        private System.Windows.Forms.Label lblCheckServer;
        private System.Windows.Forms.Label lblServerCheckTips;
        private System.Windows.Forms.Panel pnlDownload;
        private System.Windows.Forms.Label lblDownloadFinish;
        private System.Windows.Forms.Label lblPercentage1;
        private System.Windows.Forms.Label lblFileSize1;
        private System.Windows.Forms.Label lblDownloadComponent;
        private GDIControlLib.Controls.ProgressBar pgbDownload;
        private System.Windows.Forms.PictureBox pictureBox1;
        private GDIControlLib.Skins.ProgressBarSkin progressBarSkin1;
        /// <summary>
        /// Write-only. Setting it after construction does not change the folder string already
        /// passed to mSyncManager.
        /// </summary>
        public string DataExportFolder { set { mExportFolder = value; } }
        private SyncManager mSyncManager = null;
        private DataTable mdtSyncInfo = null;
        private ExportList mExportList = null;
        internal string mExportFolder = string.Empty;
        /// <summary>
        /// Plain concatenation, so Common.MobileFoder must already end with a path separator.
        /// </summary>
        private string mlocalDirectory = Common.MobileFoder + "Components\\";
        /// <summary>
        /// ProgramFiles resolves to the folder matching the running process's bitness.
        /// </summary>
        private string mfolder_PCConnectivitySolution = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + @"\PC Connectivity Solution";
        /// <summary>
        /// The wizard starts at the missing-components tip while treated as disconnected.
        /// </summary>
        private OperStep mCurrentOperStep = OperStep.TipsMissingComponents;
        private OperMode mCurrentOperMode = OperMode.DisConnect;
        private Boolean mIsCancel = false;
        private Boolean mblnExport = false;
        private Boolean misFirstRegEvent = true;
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// InitializeComponent must run before the size overrides and the skin branch below. Those
        /// lines touch btnNext, nd_btn_Cancel and ndPnlMain, which it creates.
        /// </summary>
        public SymbianExportForm(string tmpFolder, string langFile, PlatForm plat, ExportList list, ResourceInfo resx)
        {
            currentResourceInfo = resx;
            InitializeComponent();

            // These override the designer layout. Width is 5 + 790 + 5 = 800, and the panel ends
            // at 52 + 499 = 551, leaving 49 px below it.
            this.ClientSize = new System.Drawing.Size(800, 600);

            this.ndPnlMain.Location = new System.Drawing.Point(5, 52);
            this.ndPnlMain.Size = new System.Drawing.Size(790, 499);

            // The folder name carries the current date in yyyy-MM-dd form. CheckExportFolder takes
            // it by ref and may change the path, so the folder is created only afterwards.
            mExportFolder = Path.Combine(tmpFolder, "Symbian(" + DateTime.Now.ToString("yyyy-MM-dd") + ")");
            CheckExportFolder(ref mExportFolder);
            Common.CheckFolder(mExportFolder);

            // Caller-supplied resources are used as given. Only when none are passed does the
            // platform pick the skin, and any other platform leaves ResourceInfo at its defaults.
            if (resx == null)
            {
                currentResourceInfo = new ResourceInfo();
                switch (plat)
                {
                    case PlatForm.iPhone:
                        currentResourceInfo.Background = SymbianDevice.Properties.Resources.iphone_background_white;
                        currentResourceInfo.ImageMouseLeave = SymbianDevice.Properties.Resources.iphone_btn;
                        currentResourceInfo.ImageMouseDown = SymbianDevice.Properties.Resources.iphone_btn_d;
                        currentResourceInfo.ImageMouseHover = SymbianDevice.Properties.Resources.iphone_btn_h;
                        currentResourceInfo.TextColor = Color.White;
                        this.btnNext.ForeColor = Color.White;
                        this.nd_btn_Cancel.ForeColor = Color.White;
                        break;

                    case PlatForm.WM:
                        currentResourceInfo.Background = SymbianDevice.Properties.Resources.wm_background_white;
                        currentResourceInfo.ImageMouseLeave = SymbianDevice.Properties.Resources.wm_btn;
                        currentResourceInfo.ImageMouseDown = SymbianDevice.Properties.Resources.wm_btn_d;
                        currentResourceInfo.ImageMouseHover = SymbianDevice.Properties.Resources.wm_btn_h;
                        currentResourceInfo.TextColor = Color.White;
                        this.btnNext.ForeColor = Color.White;
                        this.nd_btn_Cancel.ForeColor = Color.White;
                        break;

                    // Android is the only skin with black text.
                    case PlatForm.Android:
                        currentResourceInfo.Background = SymbianDevice.Properties.Resources.android_background_white;
                        currentResourceInfo.ImageMouseLeave = SymbianDevice.Properties.Resources.android_btn;
                        currentResourceInfo.ImageMouseDown = SymbianDevice.Properties.Resources.android_btn_d;
                        currentResourceInfo.ImageMouseHover = SymbianDevice.Properties.Resources.android_btn_h;
                        currentResourceInfo.TextColor = Color.Black;
                        this.btnNext.ForeColor = Color.Black;
                        this.nd_btn_Cancel.ForeColor = Color.Black;
                        break;
                }
            }

            mLanguageManager = LanguageManager.GetInstance(langFile);

            // Created after CheckExportFolder so the sync output goes to the final export folder.
            mSyncManager = new SyncManager(mExportFolder);
            mExportList = list;

            // Runs last, after the resource info and language have been settled.
            SetSkin();
        }

        #region Event
        private void Mobile_Connected(bool isOK)
        {
        }

        private void MobileConnect(bool isOk)
        {
        }

        /// <summary>
        /// Any disconnect switches the UI to DisConnect mode, whatever step is active.
        /// </summary>
        private void MobileDisConnect()
        {
            UpdateUIByOperMode(OperMode.DisConnect);
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            DoNext();
        }

        private void btnMinimize_Click(object sender, EventArgs e)
        {
            this.WindowState = FormWindowState.Minimized;
        }
        #endregion

        #region Symbian Message
        private void SetlblDownloadComponent(string text)
        {
            lblDownloadComponent.Text = text;
        }
        #endregion

        #region CancelDownload
        private void SymbianExportForm_FormClosing(object sender, FormClosingEventArgs e)
        {

        }
        #endregion

        #region Handle Completed
        /// <summary>
        /// Carries the install tip text and the maximum value for the progress bar.
        /// </summary>
        private class InstallEventArgs
        {
            public string installTips = string.Empty;
            public int progressMaxValue = 0;
            public InstallEventArgs(string s, int value)
            {
                installTips = s;
                progressMaxValue = value;
            }
        }
        #endregion

        #region Post Anaylze
        /// <summary>
        /// Only forwards to InstallCompletedCallBack.
        /// </summary>
        private void ap() 
        {
            InstallCompletedCallBack();
        }
        #endregion

        private enum OperMode
        {
            Normal = 0,
            Excute = 1,
            Finish = 2,
            DisConnect = 3,
            ConnectedNotNext = 4
        }

        private enum OperStep
        {
            Disconnect = 0,
            TipsMissingComponents = 1,
            DownloadComponents = 2,
            DownloadFinish = 3,
            CheckServering = 4,
            CheckServer = 5,
            ChooseFuncItem = 6,
            ExportProgress = 7,
            ExportFinish = 8
        }

        /// <summary>
        /// Starts at 1, so default(SelectType), which is 0, matches no named member.
        /// </summary>
        private enum SelectType
        {
            AddressBook = 1,
            Sms = 2,
            CallLog = 3,
            eBook = 4,
            Note = 5,
            Application = 6,
            Calendar = 7
        }
    }
}
