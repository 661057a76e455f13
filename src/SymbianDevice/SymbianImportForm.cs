/*
 * Wizard window that imports a saved data folder onto a connected Symbian phone in three pages:
 * waiting for the phone, import progress, and finish. The current step selects the visible page,
 * and the mode drives the status text and buttons; UpdateUIByOperMode applies both. Next, allowed
 * only while waiting with a phone connected, queues the items the folder holds into the
 * SyncManager and runs its Import on a background thread. SyncProgressView feeds the labels and
 * bars and carries phone and completion events onto the UI thread. Closing sets the cancel flag,
 * waits for the thread, then unhooks the phone events.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using SymbianDevice.Calendar;
using SymbianDevice.CallLog;
using SymbianDevice.SMS;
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
            /// Steps are only compared for equality; the numbers themselves are not used here.
            /// </summary>
            WaitingConnect = 1, //等待连接
            ImportProgress = 3, //正在恢复
            ImportFinish = 4    //恢复完毕
        }
        #endregion
        #region 定义变量
        /// <summary>
        /// Each text is looked up by key with a fallback passed alongside, so a missing key shows
        /// the built-in default.
        /// </summary>
        private LanguageManager mLanguageManager = null;
        /// <summary>
        /// Shared instance. This form attaches to its Connect, Disconnect and CheckIsCancel and
        /// detaches in OnFormClosed.
        /// </summary>
        private Symbian ndSymbian = Symbian.Instance;
        private SyncManager mSyncManager = null;

        //判断是否是同一台手机
        private bool mIsSamePhone = false;
        private string mLastPhoneImei = string.Empty;

        /// <summary>
        /// Folder to import from; StartImport looks inside it for the Contact folder and the .dat
        /// files.
        /// </summary>
        private string ndFolder = string.Empty;
        //备份步骤
        private OperStep mCurrentOperStep = OperStep.WaitingConnect;
        /// <summary>
        /// Starts as DisConnect; the constructors switch it to Normal when a phone is already
        /// attached, and OnLoad sets it again from the live state.
        /// </summary>
        private OperMode mCurrentOperMode = OperMode.DisConnect;

        /// <summary>
        /// Set on the UI thread and read by the worker through IsCancelled. Nothing here resets it,
        /// so once set the cancel stays set.
        /// </summary>
        private bool mIsCancel = false;
        private bool mblnExport = false;
        #endregion

        /// <summary>
        /// Sizing to 700×500 after InitializeComponent replaces the designer's 532×349. The
        /// SyncManager constructor creates folderPath when it is missing.
        /// </summary>
        public SymbianImportForm(string folderPath, string langFile)
        {
            InitializeComponent();
            this.Size = new Size(700, 500);

            // A phone already attached starts in Normal mode, but the step stays at waiting, so
            // the user still presses Next.
            if (ndSymbian.IsConnected)
            {
                mCurrentOperMode = OperMode.Normal;

                mCurrentOperStep = OperStep.WaitingConnect;
            }

            mLanguageManager = LanguageManager.GetInstance(langFile);

            ndFolder = folderPath;

            mSyncManager = new SyncManager(ndFolder);
        }

        /// <summary>
        /// Same as the two-argument constructor, and also records the IMEI passed in.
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
            // Rebuilds the window's shape from the background bitmap on every size change. The
            // Resize handler is attached in InitializeComponent, so the size set in the
            // constructor triggers it too.
            BitmapRegion.CreateControlRegion(this, this.ndGuiBackground);
        }

        private void btnMinimize_Click(object sender, EventArgs e)
        {
            this.WindowState = FormWindowState.Minimized;
        }

        /// <summary>
        /// Opens on waiting for the phone: the texts, the buttons' images, and the S60 phone
        /// plugged in now, if any; Symbian then says when one comes or goes.
        /// </summary>
        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            SetInterface();
            // mProgress must exist before the phone handlers are attached, since both call
            // mProgress.OnUI. The importing text takes the item name in place of {0}.
            mProgress = new SyncProgressView(this, mSyncManager, IsCancelled, mLanguageManager.GetString("S60SyncGuide.Label.Importing", "正在导入{0}"),
                lblMain, delegate(int value, int maximum) { pgbMain.Maximum = maximum; pgbMain.Value = value; },
                lblSub, delegate(int value, int maximum) { pgbSub.Maximum = maximum; pgbSub.Value = value; });
            // Handlers are attached only after ConnectPhone, so the last line reads IsConnected to
            // show a connection made before they were in place.
            ndSymbian.ConnectPhone();
            ndSymbian.Connect += Symbian_Connect;
            ndSymbian.Disconnect += Symbian_Disconnect;
            UpdateUIByOperMode(ndSymbian.IsConnected ? OperMode.Normal : OperMode.DisConnect);
        }

        /// <summary>
        /// Each lookup falls back to the designer text or a literal. The three wizard buttons get
        /// the same images and black text, since the designer leaves their images null.
        /// </summary>
        protected override void SetInterface()
        {
            this.Text = mLanguageManager.GetString("S60SyncGuide.Form.DataImport", "导入到 Symbian 手机");
            lblFirstStep.Text = mLanguageManager.GetString("S60SyncGuide.Label.ImportData", lblFirstStep.Text);
            lblThirdStep.Text = mLanguageManager.GetString("S60SyncGuide.Label.ImportWait", lblThirdStep.Text);
            btnCancel.ndText = mLanguageManager.GetString("iPhoneSyncGuide.Button.Cancel", "取消");
            btnNext.ndText = mLanguageManager.GetString("iPhoneSyncGuide.Button.Next", "下一步");
            btnClose.ndText = mLanguageManager.GetString("iPhoneSyncGuide.Button.Close", "关闭");
            foreach (ndButton button in new ndButton[] { btnCancel, btnNext, btnClose })
            {
                button.NormalImage = Properties.Resources.button2;
                button.HoverImage = Properties.Resources.button2_h;
                button.DownImage = Properties.Resources.button2_d;
                button.ndTextColor = Color.Black;
            }
        }

        private void Symbian_Connect(bool isOK)
        {
            // Connect may arrive off the UI thread, so the page change goes through OnUI; isOK
            // false is handled like a disconnect.
            mProgress.OnUI(delegate
            {
                if (isOK) MobileConnect();
                else MobileDisConnect();
            });
        }

        private void Symbian_Disconnect(object sender, EventArgs e)
        {
            mProgress.OnUI(MobileDisConnect);
        }

        /// <summary>
        /// Shows the page of the current step; while waiting, Next is there once the phone is.
        /// </summary>
        private void UpdateUIByOperMode(OperMode mode)
        {
            mCurrentOperMode = mode;
            // The three panels share one location and size, and each step matches exactly one
            // panel, so only one page is ever visible.
            pnlWaitingConnect.Visible = mCurrentOperStep == OperStep.WaitingConnect;
            pnlImportProgress.Visible = mCurrentOperStep == OperStep.ImportProgress;
            pnlImportFinish.Visible = mCurrentOperStep == OperStep.ImportFinish;
            // Status text and icon change only on the waiting page; on other pages they keep their
            // last values.
            if (mCurrentOperStep == OperStep.WaitingConnect)
            {
                lblStatus.Text = mode == OperMode.Normal ? mLanguageManager.GetString("S60SyncGuide.Label.Connected", "Nokia 手机已连接")
                    : mLanguageManager.GetString("S60SyncGuide.Label.PlzConnect", "正在等待连接您的 Nokia 手机");
                pbWaitingConnect.Visible = mode == OperMode.Normal;
            }
            // For example, waiting plus DisConnect disables Next. After Connect(true) the mode is
            // Normal, so Next is enabled and focused.
            btnNext.Enabled = mCurrentOperStep == OperStep.WaitingConnect && mode == OperMode.Normal;
            btnNext.IsFocus = btnNext.Enabled;
            // Next and Cancel show on the waiting and progress pages; on the finish page only
            // Close shows.
            btnNext.Visible = btnCancel.Visible = mCurrentOperStep != OperStep.ImportFinish;
            btnClose.Visible = mCurrentOperStep == OperStep.ImportFinish;
            ndGifPic.Animated = mCurrentOperStep == OperStep.ImportProgress;
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            // Checks the live connection, since the phone may have gone between the last event and
            // the click.
            if (mCurrentOperStep == OperStep.WaitingConnect && ndSymbian.IsConnected)
            {
                // The step must change before UpdateUIByOperMode reads it. Next then becomes
                // disabled, so a second click cannot start another import.
                mCurrentOperStep = OperStep.ImportProgress;
                UpdateUIByOperMode(OperMode.Excute);
                StartImport();
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // The flag is set first so the worker can see it. Close then runs OnFormClosing, which
            // waits for the worker.
            mIsCancel = true;
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            // Close shows only on the finish page, so OK means the run finished, failed items
            // included.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        #endregion

        #region 导入
        private Thread mImportThread;
        private SyncProgressView mProgress;

        /// <summary>
        /// Hands each item the folder holds, in order, to the SyncManager and runs its import onto
        /// the phone on a worker thread.
        /// </summary>
        private void StartImport()
        {
            // Each item is built even when its data is absent; AddImportItem then drops it. The
            // order of these calls is the import order. Contacts need a folder, the rest need a
            // file.
            AddImportItem(Directory.Exists(Path.Combine(ndFolder, "Contact")), new ContactSync(ndSymbian, ndFolder), "S60SyncGuide.Item.AddressBook", "联系人");
            AddImportItem(File.Exists(Path.Combine(ndFolder, "SMS.dat")), new SMSSync(ndSymbian, ndFolder), "S60SyncGuide.Item.Sms", "短信");
            AddImportItem(File.Exists(Path.Combine(ndFolder, "CallHistory.dat")), new CallLogSync(ndSymbian, ndFolder), "S60SyncGuide.Item.CallLog", "通话记录");
            AddImportItem(File.Exists(Path.Combine(ndFolder, "Calendar.dat")), new CalenderSync(ndSymbian, ndFolder), "S60SyncGuide.Item.Calendar", "日程");
            // Attached before the thread starts, so the completion event cannot be missed.
            mSyncManager.SyncMainCompleted += mSyncManager_SyncMainCompleted;
            // Lets Symbian consult the same cancel flag as the progress view.
            ndSymbian.CheckIsCancel += IsCancelled;
            mImportThread = new Thread(mSyncManager.Import);
            // A background thread does not keep the process alive if the application exits
            // mid-import.
            mImportThread.IsBackground = true;
            mImportThread.Start();
        }

        /// <summary>
        /// Adds the item and its localized name together, so SyncManager's list and the progress
        /// view's names stay at matching positions.
        /// </summary>
        private void AddImportItem(bool inFolder, SyncInterface item, string key, string text)
        {
            if (inFolder)
            {
                mSyncManager.SyncList.Add(item);
                mProgress.Items.Add(mLanguageManager.GetString(key, text));
            }
        }

        private bool IsCancelled()
        {
            return mIsCancel;
        }

        /// <summary>
        /// The finish page: says whether every item was imported and which failed; Close closes.
        /// </summary>
        private void mSyncManager_SyncMainCompleted(object sender, SyncCompletedEventArgs e)
        {
            mProgress.OnUI(delegate
            {
                // With an empty folder nothing is queued, so DoSync raises completion at once and
                // the finish page shows straight away.
                mCurrentOperStep = OperStep.ImportFinish;
                UpdateUIByOperMode(OperMode.Finish);
                // For failed items named A and B, {0} becomes "A, B"; with no failures the success
                // text replaces the designer text.
                lblImportFinish.Text = mProgress.FailedItems.Count == 0 ? mLanguageManager.GetString("S60SyncGuide.Label.ImportSuccess", lblImportFinish.Text)
                    : string.Format(mLanguageManager.GetString("S60SyncGuide.Label.ImportFailed", "以下内容未能导入: {0}"), string.Join(", ", mProgress.FailedItems.ToArray()));
            });
        }

        /// <summary>
        /// Closing while the import runs stops it and waits for it to end.
        /// </summary>
        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            // Set before Join, so the worker gets the chance to stop through IsCancelled rather
            // than Join waiting for every item.
            mIsCancel = true;
            if (mImportThread != null)
            {
                // Joining a thread that has already ended returns at once, so closing from the
                // finish page does not wait.
                mImportThread.Join();
            }
            base.OnFormClosing(e);
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // ndSymbian is shared, so these handlers must come off, or it keeps calling into this
            // closed form.
            ndSymbian.Connect -= Symbian_Connect;
            ndSymbian.Disconnect -= Symbian_Disconnect;
            ndSymbian.CheckIsCancel -= IsCancelled;
            base.OnFormClosed(e);
        }

        #endregion


    }
}
