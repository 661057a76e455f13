/*
 * Runs a wizard that exports chosen data from an S60 phone into a new dated folder. The
 * constructor picks a free folder name, the skin, the language strings and a SyncManager bound to
 * that folder. Load fills the item list and shows an off-screen driver watcher, whose events go
 * through UpdateUIByOperMode; that method maps the current step to the visible panel and to
 * whether Next is enabled. DoNext moves between steps, and at ChooseFuncItem it queues one sync
 * per checked item and runs ConnectPhone and then Export on a background thread. The UI thread and
 * that thread share mIsCancel, read through IsCancelled, and SyncMainCompleted switches the form
 * to the finish page.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using System.Windows.Forms;
using System.Data;
using System.Collections.Generic;
using System.Threading;
using ICSharpCode.SharpZipLib.Zip;
using GDIControlLib;
using GDIControlLib.Controls;
using GDIControlLib.Skins;
using SymbianDevice.Utils;
using SymbianDevice.Properties;
using SymbianDevice;
using SymbianDevice.CallLog;
using SymbianDevice.Calendar;
using SymbianDevice.SMS;

namespace SymbianDevice
{
    public partial class SymbianExportForm : BaseForm
    {
        /// <summary>
        /// Set in the constructor from langFile. Load and the export handlers fetch every visible
        /// string through it, each call passing a key and a default text.
        /// </summary>
        private LanguageManager mLanguageManager;
        /// <summary>
        /// Static, so it is shared by every instance of this form.
        /// </summary>
        private static Symbian ndSymbian = Symbian.Instance;
        /// <summary>
        /// Either the caller's resx or one built in the constructor. SetSkin reads its background
        /// and three button images from here.
        /// </summary>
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
        /// <summary>
        /// Created in the constructor with the final export folder. StartExport fills its SyncList
        /// and calls Export on the worker thread.
        /// </summary>
        private SyncManager mSyncManager = null;
        private DataTable mdtSyncInfo = null;
        /// <summary>
        /// Load reads its four Show flags, so it must be non-null by the time the form loads.
        /// </summary>
        private ExportList mExportList = null;
        /// <summary>
        /// Internal so the static ShowDialog can read back the folder the constructor actually
        /// created, which may carry a _N suffix.
        /// </summary>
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
        /// <summary>
        /// Set on the UI thread by Cancel and FormClosing. The export thread sees it only through
        /// IsCancelled, passed to SyncProgressView and hooked to ndSymbian.CheckIsCancel.
        /// </summary>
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
            // Stored before the null test below, which replaces it with a built ResourceInfo when
            // resx is null.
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
            // If the dated folder and the same name with _1 both exist, this leaves the path
            // ending in _2.
            CheckExportFolder(ref mExportFolder);
            Common.CheckFolder(mExportFolder);

            // Caller-supplied resources are used as given. Only when none are passed does the
            // platform pick the skin, and any other platform leaves ResourceInfo at its defaults.
            if (resx == null)
            {
                // Starts from defaults; only the three platform cases below fill it in.
                currentResourceInfo = new ResourceInfo();
                switch (plat)
                {
                    // iPhone is also what the two-argument ShowDialog passes.
                    case PlatForm.iPhone:
                        currentResourceInfo.Background = SymbianDevice.Properties.Resources.iphone_background_white;
                        currentResourceInfo.ImageMouseLeave = SymbianDevice.Properties.Resources.iphone_btn;
                        currentResourceInfo.ImageMouseDown = SymbianDevice.Properties.Resources.iphone_btn_d;
                        currentResourceInfo.ImageMouseHover = SymbianDevice.Properties.Resources.iphone_btn_h;
                        currentResourceInfo.TextColor = Color.White;
                        // Text colours go straight onto the buttons here because SetSkin only
                        // assigns images, not colours.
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
            // Only Load reads this, to decide which of the four items are listed.
            mExportList = list;

            // Runs last, after the resource info and language have been settled.
            SetSkin();
        }

        #region Event
        private void Mobile_Connected(bool isOK)
        {
        }

        /// <summary>
        /// A false argument changes nothing. The only shown caller passes true.
        /// </summary>
        private void MobileConnect(bool isOk)
        {
            if (isOk)
            {
                // From the Disconnect step this moves on to ChooseFuncItem. At any other step it
                // only recomputes the panels and the Next button.
                UpdateUIByOperMode(OperMode.Normal);
            }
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
            // What Next does depends entirely on mCurrentOperStep; see DoNext.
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
            // 导出中关闭: 停止导出, 等它结束
            mIsCancel = true;
            if (mExportThread != null)
            {
                // mExportThread is null if the export never started. Otherwise Join blocks the UI
                // thread until the worker returns, which depends on ConnectPhone and Export
                // noticing the flag through IsCancelled.
                mExportThread.Join();
            }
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

        /// <summary>
        /// Created and shown in Load; its driver detach and remove events drive the connect and
        /// disconnect handling. FormClosed unhooks and disposes it.
        /// </summary>
        private DriverDetchor.MSG_X frmMsg;

        /// <summary>
        /// Opens the wizard on the export folder's parent; on return folder is the dated folder
        /// it made.
        /// </summary>
        public static DialogResult ShowDialog(ref string folder, string langFile)
        {
            // Defaults the skin to the iPhone one.
            return ShowDialog(ref folder, langFile, PlatForm.iPhone);
        }

        public static DialogResult ShowDialog(ref string folder, string langFile, PlatForm plat)
        {
            // Offers all four export items.
            ExportList list = new ExportList(ExportOption.AddressBook | ExportOption.SMS | ExportOption.CallHistory | ExportOption.Calendar);
            // resx is null, so the constructor chooses the skin from plat. The using block
            // disposes the form once the dialog returns.
            using (SymbianExportForm form = new SymbianExportForm(folder, langFile, plat, list, null))
            {
                DialogResult result = form.ShowDialog();
                // Read before the form is disposed. This is the folder the constructor created,
                // possibly with a _N suffix.
                folder = form.mExportFolder;
                return result;
            }
        }

        // 自动在文件夹名后加 _N, 直到没有同名文件夹
        private void CheckExportFolder(ref string folder)
        {
            // The original name is kept so suffixes replace each other: X_1, then X_2, never
            // X_1_2.
            string baseName = folder;
            // Stops at the first name for which no directory exists. Only Directory.Exists is
            // checked.
            for (int i = 1; Directory.Exists(folder); i++)
            {
                folder = baseName + "_" + i.ToString();
            }
        }

        private void SetSkin()
        {
            this.BackgroundImage = currentResourceInfo.Background;
            this.BackgroundImageLayout = ImageLayout.Stretch;
            // Both buttons get the same images, and the hover image is the one used as
            // PressedImage.
            foreach (FadeButton button in new FadeButton[] { btnNext, nd_btn_Cancel })
            {
                button.NormalImage = currentResourceInfo.ImageMouseLeave;
                button.DownImage = currentResourceInfo.ImageMouseDown;
                button.PressedImage = currentResourceInfo.ImageMouseHover;
            }
        }

        private void SymbianExportForm_Load(object sender, EventArgs e)
        {
            // The title label repeats the form title.
            this.Text = mLanguageManager.GetString("S60SyncGuide.Form.DataExport", "Symbian一键转机");
            label1.Text = this.Text;
            nd_btn_Cancel.Text = mLanguageManager.GetString("iPhoneSyncGuide.Button.Cancel", "取消");
            btnNext.Text = mLanguageManager.GetString("iPhoneSyncGuide.Button.Next", "下一步");
            btnSelectAll.Text = mLanguageManager.GetString("iPhoneSyncGuide.Button.SelectAll", "全选");
            btnSelectInv.Text = mLanguageManager.GetString("iPhoneSyncGuide.Button.ReSelect", "反选");
            btnSelectNon.Text = mLanguageManager.GetString("iPhoneSyncGuide.Button.SelectNone", "不选");
            lblStatus.Text = mLanguageManager.GetString("S60SyncGuide.Label.PlzConnect", "正在等待连接您的 Nokia 手机");
            label4.Text = mLanguageManager.GetString("S60SyncGuide.Label.lvMissingComponentsTitle", "要使您的 Nokia 能够正常使用，您还需要安装以下组件：");
            lblDownloadTips.Text = mLanguageManager.GetString("iPhoneSyncGuide.Label.DownloadTips", "单击“下一步”我们将为您下载并安装这些组件");
            // One 350-px column that holds the item names.
            lvwExport.Columns.Add(mLanguageManager.GetString("iPhoneSyncGuide.Message.SelectExportItem", "待转内容选择"), 350, HorizontalAlignment.Left);
            // Items are added in this fixed order, each checked. The Tag holds the SelectType that
            // StartExport switches on.
            AddExportItem(mExportList.ShowAddressBook, SelectType.AddressBook, "S60SyncGuide.Item.AddressBook", "联系人");
            AddExportItem(mExportList.ShowMsg, SelectType.Sms, "S60SyncGuide.Item.Sms", "短信");
            AddExportItem(mExportList.ShowCallHistory, SelectType.CallLog, "S60SyncGuide.Item.CallLog", "通话记录");
            AddExportItem(mExportList.ShowCalendar, SelectType.Calendar, "S60SyncGuide.Item.Calendar", "日程");

            frmMsg = new DriverDetchor.MSG_X();
            // Shown but placed at -2000,-2000, so the user does not see it while its two driver
            // events are wired.
            frmMsg.Location = new Point(-2000, -2000);
            frmMsg.OnDriverDetch += new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverDetch);
            frmMsg.OnDriverRemove += new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverRemove);
            frmMsg.Show();

            // Set to Disconnect first so that, if a phone is present, UpdateUIByOperMode moves
            // straight to ChooseFuncItem. This replaces the initial TipsMissingComponents step, so
            // Load never leaves the missing-components panel showing.
            mCurrentOperStep = OperStep.Disconnect;
            UpdateUIByOperMode(ExistS60Phone() ? OperMode.Normal : OperMode.DisConnect);
        }

        private void AddExportItem(bool show, SelectType item, string key, string text)
        {
            if (show)
            {
                // The name comes from the key, with text given as the default.
                ListViewItem lvwItem = new ListViewItem(mLanguageManager.GetString(key, text));
                lvwItem.Tag = item;
                lvwItem.Checked = true;
                lvwExport.Items.Add(lvwItem);
            }
        }

        private static bool IsS60(DriverDetchor.DriverInfo info)
        {
            // Counts a driver as S60 when it is of Symbian type and DriverHelper does not class it
            // as S40.
            return info.DriverType == DriverDetchor.DriverType.Symbian && !DriverDetchor.DriverHelper.IsS40(info);
        }

        private bool ExistS60Phone()
        {
            // True if any driver currently listed by DriverHelper passes IsS60.
            return DriverDetchor.DriverHelper.GetDrivers().Exists(IsS60);
        }

        private void frmMsg_OnDriverDetch(DriverDetchor.DriverInfo info)
        {
            // Drivers that are not S60 are ignored.
            if (IsS60(info))
            {
                MobileConnect(true);
            }
        }

        private void frmMsg_OnDriverRemove(DriverDetchor.DriverInfo info)
        {
            // A disconnect is reported only when no other S60 driver remains. With two phones
            // attached, removing one keeps the wizard where it is.
            if (IsS60(info) && !ExistS60Phone())
            {
                MobileDisConnect();
            }
        }

        /// <summary>
        /// A phone plugged in leads from waiting to choosing the items; one pulled out before the
        /// export leads back to waiting.
        /// </summary>
        private void UpdateUIByOperMode(OperMode mode)
        {
            mCurrentOperMode = mode;
            // These are the only two step changes made here. For example, a disconnect during
            // ExportProgress leaves the step unchanged, so the progress panel stays up.
            if (mode == OperMode.Normal && mCurrentOperStep == OperStep.Disconnect)
            {
                mCurrentOperStep = OperStep.ChooseFuncItem;
            }
            else if (mode == OperMode.DisConnect && mCurrentOperStep == OperStep.ChooseFuncItem)
            {
                mCurrentOperStep = OperStep.Disconnect;
            }
            // Next is disabled while waiting for a phone and during the export. It is enabled
            // again at ExportFinish.
            btnNext.Enabled = mCurrentOperStep != OperStep.Disconnect && mCurrentOperStep != OperStep.ExportProgress;
            pnlDisconnet.Visible = mCurrentOperStep == OperStep.Disconnect;
            pnlTipsMissingDriver.Visible = mCurrentOperStep == OperStep.TipsMissingComponents;
            // Relies on the numeric order of OperStep: values 2 to 5 cover DownloadComponents,
            // DownloadFinish, CheckServering and CheckServer.
            pnlDownloadAndCheckServer.Visible = mCurrentOperStep >= OperStep.DownloadComponents && mCurrentOperStep <= OperStep.CheckServer;
            pnlChooseFuncItem.Visible = mCurrentOperStep == OperStep.ChooseFuncItem;
            pnlExportProgress.Visible = mCurrentOperStep == OperStep.ExportProgress || mCurrentOperStep == OperStep.ExportFinish;
        }

        private void DoNext()
        {
            // Steps with no case here (Disconnect, DownloadComponents, CheckServering,
            // CheckServer, ExportProgress) make Next do nothing.
            switch (mCurrentOperStep)
            {
                case OperStep.TipsMissingComponents:
                // Both cases lead to InstallCompletedCallBack, which goes back to Disconnect and
                // checks again for a phone.
                case OperStep.DownloadFinish:
                    InstallCompletedCallBack();
                    break;
                case OperStep.ChooseFuncItem:
                    // With nothing checked, a message is shown and the step stays at
                    // ChooseFuncItem.
                    if (lvwExport.CheckedItems.Count == 0)
                    {
                        MessageBox.Show(mLanguageManager.GetString("iPhoneSyncGuide.Message.SelectExportItem", "待转内容选择"), this.Text);
                        return;
                    }
                    // The step is set before the update, and Excute matches neither transition
                    // there. The result is that Next is disabled and only the progress panel is
                    // visible.
                    mCurrentOperStep = OperStep.ExportProgress;
                    UpdateUIByOperMode(OperMode.Excute);
                    StartExport();
                    break;
                case OperStep.ExportFinish:
                    // DialogResult is set before Close so that ShowDialog returns OK.
                    this.DialogResult = DialogResult.OK;
                    this.Close();
                    break;
            }
        }

        // 组件装好后: 有手机就选择内容, 否则等待连接
        private void InstallCompletedCallBack()
        {
            // Does the same as the end of Load: it goes through Disconnect, so a connected phone
            // lands directly on ChooseFuncItem.
            mCurrentOperStep = OperStep.Disconnect;
            UpdateUIByOperMode(ExistS60Phone() ? OperMode.Normal : OperMode.DisConnect);
        }

        private void nd_btn_Cancel_Click(object sender, EventArgs e)
        {
            // Set before Close. FormClosing then sets it again and waits for any running export.
            mIsCancel = true;
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvwExport.Items) item.Checked = true;
        }

        private void btnSelectNon_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvwExport.Items) item.Checked = false;
        }

        private void btnSelectInv_Click(object sender, EventArgs e)
        {
            // Toggles each item on its own, so checked items become unchecked and the rest become
            // checked.
            foreach (ListViewItem item in lvwExport.Items) item.Checked = !item.Checked;
        }

        /// <summary>
        /// Null until StartExport creates it. FormClosing joins it if it is set.
        /// </summary>
        private Thread mExportThread;
        /// <summary>
        /// Built in StartExport. The finish handler reads FailedItems from it and routes UI work
        /// through OnUI.
        /// </summary>
        private SyncProgressView mProgress;

        /// <summary>
        /// Hands each checked item, in order, to the SyncManager and runs the export on a worker
        /// thread: it connects the phone, then exports the items one by one.
        /// </summary>
        private void StartExport()
        {
            // Each progress delegate sets Maximum and then Value on its bar. The format string has
            // a {0} slot for the item being exported.
            mProgress = new SyncProgressView(this, mSyncManager, IsCancelled, mLanguageManager.GetString("S60SyncGuide.Label.Exporting", "正在导出{0}"),
                lblMain, delegate(int value, int maximum) { pgbMain.Maximum = maximum; pgbMain.Value = value; },
                lblSub, delegate(int value, int maximum) { pgbSub.Maximum = maximum; pgbSub.Value = value; });
            // CheckedItems keeps list order, so the exports run as contacts, SMS, call log, then
            // calendar, for whichever are checked. Each item's text goes into mProgress.Items in
            // the same order.
            foreach (ListViewItem item in lvwExport.CheckedItems)
            {
                switch ((SelectType)item.Tag)
                {
                    case SelectType.AddressBook:
                        mSyncManager.SyncList.Add(new ContactSync(ndSymbian, mExportFolder));
                        break;
                    case SelectType.Sms:
                        mSyncManager.SyncList.Add(new SMSSync(ndSymbian, mExportFolder));
                        break;
                    case SelectType.CallLog:
                        mSyncManager.SyncList.Add(new CallLogSync(ndSymbian, mExportFolder));
                        break;
                    case SelectType.Calendar:
                        mSyncManager.SyncList.Add(new CalenderSync(ndSymbian, mExportFolder));
                        break;
                }
                mProgress.Items.Add(item.Text);
            }
            // Subscribed here rather than in the constructor, so the finish page can only follow
            // an export started from this form.
            mSyncManager.SyncMainCompleted += mSyncManager_SyncMainCompleted;
            // ndSymbian is static and outlives the form, so this hook is removed in FormClosed.
            ndSymbian.CheckIsCancel += IsCancelled;
            mExportThread = new Thread(delegate()
            {
                // Export starts only after ConnectPhone returns, on this same thread.
                ndSymbian.ConnectPhone();
                mSyncManager.Export();
            });
            // A background thread, so it does not keep the process alive once the foreground
            // threads end.
            mExportThread.IsBackground = true;
            mExportThread.Start();
        }

        private bool IsCancelled()
        {
            return mIsCancel;
        }

        /// <summary>
        /// The finish page: says whether every item was exported and which failed; Next goes on.
        /// </summary>
        private void mSyncManager_SyncMainCompleted(object sender, SyncCompletedEventArgs e)
        {
            // All control updates in this handler go through mProgress.OnUI, which was given this
            // form at construction.
            mProgress.OnUI(delegate
            {
                // ExportFinish with Finish mode triggers neither transition, so Next becomes
                // enabled and the progress panel stays visible.
                mCurrentOperStep = OperStep.ExportFinish;
                UpdateUIByOperMode(OperMode.Finish);
                // Fills the main bar whatever value it last reached.
                pgbMain.Value = pgbMain.Maximum;
                // If FailedItems holds SMS and Calendar, the {0} slot receives "SMS, Calendar";
                // with no failures the success text is used instead.
                lblMain.Text = mProgress.FailedItems.Count == 0 ? mLanguageManager.GetString("S60SyncGuide.Label.ExportSuccess", "导出完成")
                    : string.Format(mLanguageManager.GetString("S60SyncGuide.Label.ExportFailed", "以下内容未能导出: {0}"), string.Join(", ", mProgress.FailedItems.ToArray()));
                lblSub.Text = mLanguageManager.GetString("S60SyncGuide.Label.NextImport", "单击“下一步”将数据导入 iPhone");
            });
        }

        private void SymbianExportForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Stops the shared Symbian object from polling this closed form.
            ndSymbian.CheckIsCancel -= IsCancelled;
            if (frmMsg != null)
            {
                // A new delegate instance still unsubscribes the handler, because delegates are
                // equal when their target and method match.
                frmMsg.OnDriverDetch -= new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverDetch);
                frmMsg.OnDriverRemove -= new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverRemove);
                frmMsg.Dispose();
            }
        }

        /// <summary>
        /// In UpdateUIByOperMode only Normal and DisConnect change the step; the other values are
        /// just stored.
        /// </summary>
        private enum OperMode
        {
            Normal = 0,
            Excute = 1,
            Finish = 2,
            DisConnect = 3,
            ConnectedNotNext = 4
        }

        /// <summary>
        /// The numeric values matter: UpdateUIByOperMode tests the range DownloadComponents to
        /// CheckServer, which is 2 to 5.
        /// </summary>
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
