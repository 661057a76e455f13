/*
 * Runs a wizard that copies chosen kinds of phone data from a connected Android device into a new
 * dated folder. The constructor creates that folder and a SyncManager wired to four progress
 * events, fills the checklist from the ExportList flags, then starts watching for the device.
 * mintStep (1 waiting, 2 choosing, 3 exporting, 4 done) is the shared state, and DoStep turns it
 * into panel visibility. Next on step 2 builds one sync job per checked item and runs the export
 * on a background thread. Its events reach the controls through OnUI, and the failures collected
 * along the way are listed on the finish page.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using AndoridSyncGuide.Properties;
using System.Diagnostics.CodeAnalysis;
using System.Data;
using System.Data.Common;
using System.Windows.Forms.VisualStyles;
using GDIControlLib.Controls;
using GDIControlLib;
using System.Runtime.CompilerServices;
using System.Linq;
using DriverDetchor;

namespace AndoridSyncGuide
{
    public partial class AndroidExportForm : BaseForm
    {
        /// <summary>
        /// Endpoint used for phone model lookups by IMEI; only the constant is defined in this
        /// class.
        /// </summary>
        const string ImeiUrl = "http://pc.sync-vendor.example/mobilesnap/Default.aspx";
        /// <summary>
        /// Holds the job list and raises the progress events; it is created in InitControls on the
        /// chosen export folder.
        /// </summary>
        private SyncManager ndSync = null;
        /// <summary>
        /// Internal so the static ShowDialog can hand the folder actually created back to its
        /// caller.
        /// </summary>
        internal string ndFolder = string.Empty;
        /// <summary>
        /// Starts on the waiting page; InitDevices may move it to 2 before the first DoStep.
        /// </summary>
        private int mintStep = 1;
        private PlatForm _plat;
        private AndroidDeviceHelper androidHelper;
        DataTable mdtInfo = null;
        /// <summary>
        /// Set from the UI thread when the form closes and read on the export thread in
        /// ndSync_SyncMainProgress.
        /// </summary>
        private bool isCancel = false;
        private string m_sourceSerialNo = string.Empty;
          Dictionary<string, string> needSoftDownloadUrls = null;
          string driverPack = string.Empty;
          List<string> localPaths = null;
          bool waitForInstalling = false;
          bool waitForInstall = false;
          DriverDetchor.DriverInfo m_tmpDriverInfo = null;
        private static ResourceInfo resourceInfo;
        /// <summary>
        /// 装机准备安装的列表
        /// </summary>
        private ExportList _exportList;
        /// <summary>
        /// 当前界面显示时的资源
        /// </summary>
        private ResourceInfo currentResourceInfo;
        /// <summary>
        /// Construction order matters: controls must exist before InitControls, and devices must be
        /// set up before DoStep shows the first step.
        /// </summary>
        internal AndroidExportForm(string tmpFolder, string sourceSerialNo, string langFile, PlatForm plat, ExportList exportList, ResourceInfo rInfo)
        {
            InitializeComponent();
            // Kept so the background can be reset later from the same resources.
            currentResourceInfo = rInfo;//保存起来，需要时重设Background
            _plat = plat;
            _exportList = exportList;
            pic4.Image = Resources.android_connected;
            pgbMain.Visible = false;
            lblMain.Visible = false;
            pgbSub.Visible = false;
            m_sourceSerialNo = sourceSerialNo;
            // Must run before InitDevices, because the device helper is built with ndFolder, which
            // is chosen here.
            InitControls(tmpFolder, langFile, exportList);
            InitDevices();
            // If a device was already attached, InitDevices has set step 2, so the waiting page is
            // skipped.
            DoStep();
            // Gives the form input focus once the first step is shown.
            this.Select(); //这句的作用是让窗体拿到输入焦点
        }

        /// <summary>
        /// Cancel, recommend and added buttons all simply close the wizard.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Opens the wizard on the export folder's parent; on return tmpFolder is the dated folder
        /// it made.
        /// </summary>
        public static DialogResult ShowDialog(ref string tmpFolder, string langFile, PlatForm plat, ExportOption option)
        {
            // No serial number and no resource info are passed, so InitControls picks the
            // background from the platform.
            using (AndroidExportForm form = new AndroidExportForm(tmpFolder, string.Empty, langFile, plat, new ExportList(option), null))
            {
                DialogResult result = form.ShowDialog();
                // Read after the dialog returns but before the using block disposes the form.
                tmpFolder = form.ndFolder;
                return result;
            }
        }

        private void InitControls(string tmpFolder, string langFile, ExportList exportList)
        {
            // 自动在指定文件夹下，创建日期_N约束的文件名
            string baseName = System.IO.Path.Combine(tmpFolder, "Android(" + DateTime.Now.ToString("yyyy-MM-dd") + ")");
            // The first free name wins: if "Android(date)" and "Android(date)_1" both exist, the
            // loop stops at "Android(date)_2".
            ndFolder = baseName;
            for (int i = 1; System.IO.Directory.Exists(ndFolder); i++)
            {
                ndFolder = baseName + "_" + i.ToString();
            }
            Common.CheckFolder(ndFolder);
            ndSync = new SyncManager(ndFolder);
            // These handlers are called from the export thread, which is why each one that touches
            // controls goes through OnUI.
            ndSync.SyncMainProgress += ndSync_SyncMainProgress;
            ndSync.SyncSubProgress += ndSync_SyncSubProgress;
            ndSync.SyncSubCompleted += ndSync_SyncSubCompleted;
            ndSync.SyncMainCompleted += ndSync_SyncMainCompleted;

            LanguageManager lang = LanguageManager.GetInstance(langFile);
            this.Text = lang.GetString("AndroidSyncGuide.Form.DataExport", "Android一键转机");
            nd_btn_Cancel.Text = lang.GetString("iPhoneSyncGuide.Button.Cancel", "取消");
            btnNext.Text = lang.GetString("iPhoneSyncGuide.Button.Next", "下一步");
            btnSelectAll.Text = lang.GetString("iPhoneSyncGuide.Button.SelectAll", "全选");
            btnSelectInv.Text = lang.GetString("iPhoneSyncGuide.Button.ReSelect", "反选");
            btnSelectNon.Text = lang.GetString("iPhoneSyncGuide.Button.SelectNone", "不选");
            lblStatus.Text = lang.GetString("AndroidSyncGuide.Label.PlzConnect", "正在等待连接您的 Android 手机");
            lblMessage.Text = lang.GetString("AndroidSyncGuide.Label.DebugMode", "请打开手机的 USB 调试");
            lblNextTip.Text = lang.GetString("AndroidSyncGuide.Label.Exporting", "正在导出, 请不要断开手机");
            lblSuccess.Text = lang.GetString("AndroidSyncGuide.Label.ExportSuccess", "导出完成");
            lblNextImport.Text = lang.GetString("AndroidSyncGuide.Label.NextImport", "单击“下一步”将数据导入 iPhone");

            // Null when no resources were passed; a platform outside the three cases leaves
            // Background null, and the form keeps its designer image.
            if (currentResourceInfo == null)
            {
                currentResourceInfo = new ResourceInfo();
                switch (_plat)
                {
                    case PlatForm.iPhone:
                        currentResourceInfo.Background = Resources.iphone_background_white;
                        break;
                    case PlatForm.WM:
                        currentResourceInfo.Background = Resources.wm_background_white;
                        break;
                    case PlatForm.Android:
                        currentResourceInfo.Background = Resources.android_background_white;
                        break;
                }
            }
            if (currentResourceInfo.Background != null)
            {
                this.BackgroundImage = currentResourceInfo.Background;
            }

            // 导出内容: 联系人, 短信, 通话记录, 电子书, 软件, 日程, 备忘
            AddExportItem(exportList.ShowAddressBook, ExportOption.AddressBook, lang.GetString("AndroidSyncGuide.Item.AddressBook", "联系人"));
            // The order of these calls sets both the list order and the order in which items are
            // exported.
            AddExportItem(exportList.ShowMsg, ExportOption.MSG, lang.GetString("AndroidSyncGuide.Item.Sms", "短信"));
            AddExportItem(exportList.ShowCallHistory, ExportOption.CallHistory, lang.GetString("AndroidSyncGuide.Item.CallHistory", "通话记录"));
            AddExportItem(exportList.ShowEbook, ExportOption.eBook, lang.GetString("AndroidSyncGuide.Item.eBook", "电子书"));
            AddExportItem(exportList.ShowApplication, ExportOption.Application, lang.GetString("AndroidSyncGuide.Item.Application", "软件"));
            AddExportItem(exportList.ShowCalendar, ExportOption.Calendar, lang.GetString("AndroidSyncGuide.Item.Calendar", "日程"));
            AddExportItem(exportList.ShowNote, ExportOption.Note, lang.GetString("AndroidSyncGuide.Item.Note", "备忘"));

            // 等待连接的界面, 以及窗体底部的按钮
            pnlProcess.Dock = DockStyle.Fill;
            // The shared progress panel is moved into the step 1 page in code, filling it.
            pnl_Step_1.Controls.Add(pnlProcess);
            // Placing the buttons on the form itself keeps them visible while the step panels are
            // shown and hidden.
            this.Controls.Add(btnNext);
            this.Controls.Add(nd_btn_Cancel);
            // 导出页的总进度
            pnl_Step_3.Controls.Add(lblMain);
            pnl_Step_3.Controls.Add(pgbMain);
            // androidHelper is assigned later by InitDevices, but this handler only runs at close,
            // by which time it exists.
            this.FormClosed += delegate { isCancel = true; androidHelper.Close(); };
        }

        private void AddExportItem(bool show, ExportOption item, string text)
        {
            if (show)
            {
                ListViewItem lvwItem = new ListViewItem(text);
                // The Tag carries the ExportOption that CreateSync switches on when the export
                // starts.
                lvwItem.Tag = item;
                lvwItem.Checked = true;
                lvwExport.Items.Add(lvwItem);
            }
        }

        private void InitDevices()
        {
            androidHelper = new AndroidDeviceHelper(m_sourceSerialNo, ndFolder);
            // Connect only moves 1 to 2 and disconnect only 2 to 1, so unplugging during or after
            // an export does not jump back to the waiting page.
            androidHelper.OnAndroidConnect += delegate { if (mintStep == 1) { mintStep = 2; DoStep(); } };
            androidHelper.OnAndroidDisConnect += delegate { if (mintStep == 2) { mintStep = 1; DoStep(); } };
            if (androidHelper.FindAttached())
            {
                mintStep = 2;
            }
        }

        // 1 等待连接, 2 选择内容, 3 正在导出, 4 导出完成
        private void DoStep()
        {
            pnl_Step_1.Visible = mintStep == 1;
            pnl_Step_2.Visible = mintStep == 2;
            pnl_Step_3.Visible = mintStep == 3;
            pnlExportFinish.Visible = mintStep == 4;
            pnl_Step_5.Visible = mintStep == 5;
            // Next is usable only where it has a job: starting the export on step 2 and closing
            // with OK on step 4.
            btnNext.Enabled = mintStep == 2 || mintStep == 4;
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            if (mintStep == 2)
            {
                // An empty selection shows a message and stays on step 2.
                if (lvwExport.CheckedItems.Count == 0)
                {
                    MessageBox.Show(LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Message.SelectExportItem", "待转内容选择"), this.Text);
                    return;
                }
                // The progress page is shown before the thread starts, so the first progress
                // events have visible controls.
                mintStep = 3;
                DoStep();
                StartExport();
            }
            else if (mintStep == 4)
            {
                // Only this path returns OK; Cancel or closing the window leaves the default
                // result.
                this.DialogResult = DialogResult.OK;
                Close();
            }
        }

        // 勾选的各项依次导出 (在后台线程); 电子书与软件在导出文件夹里没有位置, 不导出
        private void StartExport()
        {
            // Both lists are cleared so a later run repeats neither old jobs nor old failures.
            ndSync.SyncList.Clear();
            failedItems.Clear();
            foreach (ListViewItem item in lvwExport.CheckedItems)
            {
                SyncInterface sync = CreateSync((ExportOption)item.Tag, item.Text);
                if (sync != null) ndSync.SyncList.Add(sync);
            }
            pgbMain.Visible = lblMain.Visible = pgbSub.Visible = true;
            System.Threading.Thread thread = new System.Threading.Thread(ndSync.Export);
            // A background thread does not keep the process alive if the form closes mid-export.
            thread.IsBackground = true;
            thread.Start();
        }

        private SyncInterface CreateSync(ExportOption item, string name)
        {
            switch (item)
            {
                case ExportOption.AddressBook: return new ContactSync(androidHelper, androidHelper.Adb, ndFolder, name);
                case ExportOption.MSG: return new SMSSync(androidHelper, androidHelper.Adb, ndFolder, name);
                case ExportOption.CallHistory: return new CallHistorySync(androidHelper, androidHelper.Adb, ndFolder, name);
                case ExportOption.Calendar: return new Calendar.CalendarSync(androidHelper, androidHelper.Adb, ndFolder, name);
                case ExportOption.Note: return new NoteSync(androidHelper, androidHelper.Adb, ndFolder, name);
                // eBook and Application fall here, as would any unlisted option.
                default: return null;
            }
        }

        private List<string> failedItems = new List<string>();

        // 导出线程的通知在界面线程上显示
        private void OnUI(MethodInvoker action)
        {
            try
            {
                // BeginInvoke queues the update without blocking the export thread; the catch
                // covers the form closing between the IsDisposed check and the call.
                if (!IsDisposed) BeginInvoke(action);
            }
            catch (InvalidOperationException)
            {
                // 窗体已关闭
            }
        }

        private void ndSync_SyncMainProgress(object sender, SyncProgressEventArgs e)
        {
            // Cancellation goes back to the exporter through the event args, so it is noticed at
            // each main step.
            e.Cancel = isCancel;
            OnUI(delegate
            {
                // Step is zero-based, so Step 0 of Total 3 reads "(1/3)".
                lblMain.Text = string.Format("{0} ({1}/{2})", e.Text, e.Step + 1, e.Total);
                pgbMain.Maximum = e.Total;
                pgbMain.Value = e.Step;
                pgbSub.Value = 0;
                lblSub.Text = string.Empty;
            });
        }

        private void ndSync_SyncSubProgress(object sender, SyncProgressEventArgs e)
        {
            OnUI(delegate
            {
                // Clamping stops an out-of-range assignment: with Total 0, Maximum becomes 1 and a
                // Step above it is cut to 1.
                pgbSub.Maximum = Math.Max(e.Total, 1);
                pgbSub.Value = Math.Min(e.Step, pgbSub.Maximum);
                lblSub.Text = string.Format("{0}: {1}/{2}", e.Text, e.Step, e.Total);
            });
        }

        private void ndSync_SyncSubCompleted(object sender, SyncCompletedEventArgs e)
        {
            if (e.LastErr != null)
            {
                // Locked because this runs on the export thread while the completion handler reads
                // the list on the UI thread.
                lock (failedItems) failedItems.Add(e.Text + " (" + e.LastErr.Message + ")");
            }
        }

        // 全部完成: 到完成页, 说出未能导出的项
        private void ndSync_SyncMainCompleted(object sender, SyncCompletedEventArgs e)
        {
            // A cancelled run never reaches the finish page.
            if (e.IsCancel) return;
            OnUI(delegate
            {
                pgbMain.Value = pgbMain.Maximum;
                string text = LanguageManager.GetInstance().GetString("AndroidSyncGuide.Label.ExportSuccess", "导出完成");
                lock (failedItems)
                {
                    if (failedItems.Count > 0)
                    {
                        // With two failures, the text is the success line, the failure header,
                        // then each item with its error message on its own line.
                        text += "\n" + LanguageManager.GetInstance().GetString("AndroidSyncGuide.Label.ExportFailed", "未能导出:") + "\n" + string.Join("\n", failedItems);
                    }
                }
                lblSuccess.Text = text;
                mintStep = 4;
                DoStep();
            });
        }

        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvwExport.Items) item.Checked = true;
        }

        private void btnSelectNone_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvwExport.Items) item.Checked = false;
        }

        private void btnSelectInv_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvwExport.Items) item.Checked = !item.Checked;
        }

        // 提示下面的分隔线
        private void pnl_Step_3_Paint(object sender, PaintEventArgs e)
        {
            // Draws a light gray line across the panel's full width, 5 pixels below the bottom of
            // lblNextTip.
            e.Graphics.DrawLine(Pens.LightGray, 0, lblNextTip.Bottom + 5, pnl_Step_3.Width, lblNextTip.Bottom + 5);
        }

        private void btnRecommend_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnAddedMTX_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
