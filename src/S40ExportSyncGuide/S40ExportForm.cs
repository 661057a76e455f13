/*
 * Runs a step wizard that copies data from an S40 Nokia phone into a new dated folder. The
 * constructor and the device arrival and removal handlers set currentStep, and SwitchViewPanel
 * shows the panel for that step. In SelectItems, btnNext selects the phone natively and exports
 * the checked rows one by one. ExportItem starts a native export and timer1, the native callbacks
 * write the static m_nStep and m_nEnded, and timer1_Tick reads them on the UI thread to advance to
 * the next row or to Finished. Order matters: SetAppName, then UsePhone, then Export.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using System.Threading;
using System.IO;
using DriverDetchor;
using GDIControlLib;
using GDIControlLib.Controls;
using GDIControlLib.Skins;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using System.ComponentModel;

namespace S40ExportSyncGuide
{
    public partial class S40ExportForm : BaseForm
    {
        /// <summary>
        /// Placed by the constructor at (5, 52) with a size of 790x499, inside the fixed 800x600
        /// client area.
        /// </summary>
        private RoundPanel ndPnlMain;
        /// <summary>
        /// Serves both the Export and Finished steps; SwitchViewPanel shows it for either.
        /// </summary>
        private Panel pnl_Step_Export;
        private Panel pnl_Step_MissingComponent;
        private Panel pnl_Step_SelectItem;
        /// <summary>
        /// Checkbox list whose rows carry their ExportOption in Tag; the order of CheckedItems is
        /// the export order, and m_nItem indexes into it.
        /// </summary>
        private ListView lvwExport;
        private Panel pnl_Bottom;
        private Label lblFAdded;
        private FadeButton btnSelectInv;
        private FadeButton btnSelectNon;
        private FadeButton btnSelectAll;
        private FadeButton nd_btn_Cancel;
        /// <summary>
        /// What a click does depends on currentStep; each step enables or disables this button to
        /// match.
        /// </summary>
        private FadeButton btnNext;
        private PictureBox pic_iPhoneSelectItem;
	    private Panel pnl_Step2_Fill;
	    private Panel pnl_StepSelectItem_Left;
	    private Panel pnl_Step_InstallComponent;
	    private Label lblDownloadComponent;
	    private GDIControlLib.Controls.ProgressBar pgbDownload;
	    private Label lblMissingComponent;
	    private Label lblDownloadTips;
	    private Label lblFileSize;
	    private Label lblPercentage;
	    private Panel pnl_StepInstallComponent_Left;
	    private PictureBox pic_iPhoneInstallComponent;
	    private Panel pnl_StepMissingComponent_Left;
	    private PictureBox pic_iPhoneMissingComponent;
	    /// <summary>
	    /// One row per missing component; its Tag holds the name-to-address dictionary.
	    /// </summary>
	    private ListView lvComponent;
	    private ImageList imageList;
	    private Panel pnl_StepExport_Left;
	    private PictureBox pic_iPhoneExport;

        /// <summary>
        /// Starts as the folder passed in, then becomes the unique dated subfolder; ShowDialog
        /// reads it back after the dialog closes.
        /// </summary>
        internal string ndFolder = string.Empty;
        
        private DataTable mdtInfo = null;
        private bool isCancel = false;
        private bool mSkipConnectPanel = true;
        /// <summary>
        /// Device of the most recently found S40 phone; UsePhone is given its type, hardware id and
        /// attachment.
        /// </summary>
        private DriverDetchor.DeviceInfo m_Info = null;
	    private Panel pnl_step_ConnectState;
	    private Panel pnl_ConnectState;
	    private PictureBox pic_iPhoneConnectState;
	    private Label lblTips;
	    private Label lblMessage;
	    /// <summary>
	    /// Polls the native export state; ExportItem starts it and timer1_Tick stops it once the
	    /// current row has ended.
	    /// </summary>
	    private System.Windows.Forms.Timer timer1;
	    /// <summary>
	    /// Shows the current row's percentage, copied from m_nStep on each tick.
	    /// </summary>
	    private GDIControlLib.Controls.ProgressBar pgbSub;
	    private Label lblMain;
	    /// <summary>
	    /// Overall progress across the checked rows, set per row in ExportItem and to 100 when
	    /// finished.
	    /// </summary>
	    private GDIControlLib.Controls.ProgressBar pgbMain;
	    private Label lblSub;
	    private PictureBox pictureBox1;

        /// <summary>
        /// Filled by IsNeedComponentMissing, mapping each component name to its download address.
        /// </summary>
        private Dictionary<string, string> needSoftDownloadUrls = null;
        
        private bool isDownloading = false;

        private string mlocalDirectory = Path.Combine(Common.MobileFoder, "Components");
        private bool FinishInstall = false;

        /// <summary>
        /// Starts at ConnectState. Its value decides which panel SwitchViewPanel shows and what
        /// btnNext does.
        /// </summary>
        private OperationStep currentStep = OperationStep.ConnectState;
        /// <summary>
        /// Replaced by the constructor argument. Only Contacts, Messages and CallLog produce export
        /// rows.
        /// </summary>
        private ExportOption mOption = ExportOption.AppShare | ExportOption.Audio | ExportOption.CallLog | ExportOption.Contacts | ExportOption.Messages;
        private ProgressBarSkin progressBarSkin1;
        /// <summary>
        /// Zero-based position, within lvwExport.CheckedItems, of the row being exported.
        /// </summary>
        private int m_nItem = 0;
        private ResourceInfo currentResourceInfo;
        /// <summary>
        /// Static, because the static native progress callback writes it. Holds the current row's
        /// percentage, which timer1_Tick reads.
        /// </summary>
        private static int m_nStep = 0;
        private System.ComponentModel.IContainer components = null;
        

        /// <summary>
        /// When resx is null the skin is chosen by platform; an unlisted platform leaves the new
        /// ResourceInfo unset.
        /// </summary>
        public S40ExportForm(string tmpFolder, string langFile, PlatForm plat, ExportOption option, bool skipConnectPanel, ResourceInfo resx)
        {
            currentResourceInfo = resx;
            InitializeComponent();
            pic_iPhoneConnectState.Image = Properties.Resources.disconnect;
            pic_iPhoneMissingComponent.Image = Properties.Resources.disconnect;
            pic_iPhoneInstallComponent.Image = Properties.Resources.disconnect;
            pic_iPhoneSelectItem.Image = Properties.Resources.disconnect;
            pic_iPhoneExport.Image = Properties.Resources.disconnect;
            // Stays disabled until a step that accepts a click enables it.
            btnNext.Enabled = false;
            // The message window is shown far off screen so it can receive driver arrival and
            // removal events without being seen.
            frmMsg = new DriverDetchor.MSG_X();
            frmMsg.Location = new System.Drawing.Point(-2000,-2000);
            // Removing the handler before adding it keeps a single subscription if this code runs
            // again.
            frmMsg.OnDriverDetch -= new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverDetch);
            frmMsg.OnDriverDetch += new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverDetch);
            frmMsg.OnDriverRemove -= new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverRemove);
            frmMsg.OnDriverRemove += new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverRemove);
            frmMsg.Show();
            mOption = option;
            mSkipConnectPanel = skipConnectPanel;
            if (resx == null)
            {
                currentResourceInfo = new ResourceInfo();
                switch (plat)
                {
                    case PlatForm.iPhone:
                        currentResourceInfo.Background = Properties.Resources.iphone_background_white;
                        currentResourceInfo.ImageMouseLeave = Properties.Resources.iphone_btn;
                        currentResourceInfo.ImageMouseDown = Properties.Resources.iphone_btn_d;
                        currentResourceInfo.ImageMouseHover = Properties.Resources.iphone_btn_h;
                        currentResourceInfo.TextColor = Color.White;
                        btnNext.ForeColor = Color.White;
                        nd_btn_Cancel.ForeColor = Color.White;
                        break;
                    case PlatForm.WM:
                        currentResourceInfo.Background = Properties.Resources.wm_background_white;
                        currentResourceInfo.ImageMouseLeave = Properties.Resources.wm_btn;
                        currentResourceInfo.ImageMouseDown = Properties.Resources.wm_btn_d;
                        currentResourceInfo.ImageMouseHover = Properties.Resources.wm_btn_h;
                        currentResourceInfo.TextColor = Color.White;
                        btnNext.ForeColor = Color.White;
                        nd_btn_Cancel.ForeColor = Color.White;
                        break;
                    case PlatForm.Android:
                        currentResourceInfo.Background = Properties.Resources.android_background_white;
                        currentResourceInfo.ImageMouseLeave = Properties.Resources.android_btn;
                        currentResourceInfo.ImageMouseDown = Properties.Resources.android_btn_d;
                        currentResourceInfo.ImageMouseHover = Properties.Resources.android_btn_h;
                        currentResourceInfo.TextColor = Color.Black;
                        btnNext.ForeColor = Color.Black;
                        nd_btn_Cancel.ForeColor = Color.Black;
                        break;
                }
            }
            ndFolder = tmpFolder;
            //自动在指定文件夹下，创建日期_N约束的文件名
            string folder = ndFolder.TrimEnd('\\');
            string baseName = Path.Combine(folder, "S40(" + System.DateTime.Now.ToString("yyyy-MM-dd") + ")");
            string ndtemp = baseName;
            // Counts up until a free name is found: if S40(d) and S40(d)_1 already exist, the
            // folder becomes S40(d)_2.
            int i = 1;
            while (System.IO.Directory.Exists(ndtemp))
            {
                ndtemp = baseName + "_" + i.ToString();
                i++;
            }
            ndFolder = ndtemp;
            Common.CheckFolder(ndFolder);
            // The language manager is given a file only when the path is non-empty and the file
            // exists; the later GetInstance calls take no file.
            if (!string.IsNullOrEmpty(langFile) && File.Exists(langFile))
                LanguageManager.GetInstance(langFile);
            // Each string falls back to the built-in Chinese text when the language file has no
            // such key.
            this.Text = LanguageManager.GetInstance().GetString("S40SyncGuide.Form.DataExport", "S40一键转机");
            nd_btn_Cancel.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Button.Cancel", "取消");
            btnNext.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Button.Next", "下一步");
            btnSelectAll.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Button.SelectAll", "全选");
            btnSelectInv.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Button.ReSelect", "反选");
            btnSelectNon.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Button.SelectNone", "不选");
            lblMissingComponent.Text = LanguageManager.GetInstance().GetString("S60SyncGuide.Label.lvMissingComponentsTitle", "要使您的 Nokia 能够正常使用，您还需要安装以下组件：");
            lblDownloadTips.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Label.DownloadTips", "单击“下一步”我们将为您下载并安装这些组件");
            lblDownloadComponent.Text = LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Label.DownloadComponent", "正在下载组件，请稍等 ...");
            // Tag keeps a format template: {1} is the action and {0} is the component.
            lblDownloadComponent.Tag = LanguageManager.GetInstance().GetString("S60SyncGuide.Label.DownloadingComponents", "正在{1}组件{0}，请稍等");
            lblMessage.Text = LanguageManager.GetInstance().GetString("S60SyncGuide.Label.PlzConnect", "正在等待连接您的 Nokia 手机");
            
            string tips = "提示：\r\n\r\n1. 请注意查看您的手机屏幕，并选择“诺基亚”或者“PC套件”模式 。\r\n2. 如果您的手机已正常连接，请耐心等待所有系统驱动安装完成。\r\n3. 一切准备就绪后，我们将自动进入到下一步骤。\r\n4. 如果您的手机已经连接到电脑，但是Contoso管理器并没有识别到手机，请重新拔插一次手机！";
            lblTips.Text = LanguageManager.GetInstance().GetString("S40SyncGuide.Label.WaitInstallDrivers", tips);
            this.ClientSize = new Size(800, 600);
            ndPnlMain.Location = new Point(5, 52);
            ndPnlMain.Size = new Size(790, 499);
            lblPercentage.Text = "";
            lblFileSize.Text = "";
            
            // Runs after currentResourceInfo has been resolved from resx or from the platform
            // switch.
            SetSkin();
            mdtInfo = new DataTable();
            mdtInfo.Columns.Add("key", System.Type.GetType("System.String"));
            mdtInfo.Columns.Add("value", System.Type.GetType("System.String"));

            // Every step panel fills the same area; SwitchViewPanel keeps just one of them
            // visible.
            pnl_step_ConnectState.Dock = DockStyle.Fill;
            pnl_Step_MissingComponent.Dock = DockStyle.Fill;
            pnl_Step_InstallComponent.Dock = DockStyle.Fill;
            pnl_Step_SelectItem.Dock = DockStyle.Fill;
            pnl_Step_Export.Dock = DockStyle.Fill;

            pgbDownload.Tag = 0;
            lvComponent.Items.Clear();
            lvComponent.Columns.Clear();
            lvComponent.View = View.Details;
            lvComponent.SmallImageList = imageList;

            lvComponent.MultiSelect = true;
            lvComponent.GridLines = true;
            lvComponent.FullRowSelect = true;
            // A single column 400 pixels wide with no header text.
            lvComponent.Columns.Add(string.Empty, 400, HorizontalAlignment.Center);

            lvwExport.Items.Clear();
            lvwExport.Columns.Clear();
            lvwExport.View = View.Details;
            lvwExport.CheckBoxes = true;

            lvwExport.FullRowSelect = true;
            lvwExport.LabelEdit = false;
            lvwExport.GridLines = true;

            lvwExport.MultiSelect = true;
            lvwExport.Columns.Add(LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Message.SelectExportItem", "待转内容选择"), 350, HorizontalAlignment.Left);

            // Runs after mOption is set and the column exists, because AddExportItem depends on
            // both.
            InitListViewData();

            // The native library must get the export folder, ending in a backslash, before any
            // phone work; if that fails no step is chosen and no panel is switched.
            if (!Nokia.SetAppName(ndFolder + "\\"))
            {
                MessageBox.Show("设置路径失败");
            }
            else
            {
                
                // Missing components are checked only when no phone is found yet; listing them
                // moves the wizard to the MissingComponent step.
                if (!ExistNokiaPhone())
                {
                    if (S40EnvironmentCheck.IsNeedComponentMissing(out needSoftDownloadUrls))
                    {
                        //判断缺少的组件。
                        foreach (var pair in needSoftDownloadUrls)
                        {
                            // Each row is the localized driver label plus the component's name,
                            // using image 0 of imageList.
                            ListViewItem lvwItem = new ListViewItem(LanguageManager.GetInstance().GetString("S40SyncGuide.Label.NokiaDevice", "Nokia 手机连接驱动") + " " + pair.Key, 0);
                            lvComponent.Items.Add(lvwItem);
                        }
                        lvComponent.Tag = needSoftDownloadUrls;
                        this.Select();
                        currentStep = OperationStep.MissingComponent;
                        btnNext.Enabled = true;
                        
                    }
                }

                // The phone is checked again, so a phone found here goes straight to the connect
                // handling.
                if (ExistNokiaPhone())
                {

                    //未缺少驱动进入下一步
                    PhoneConnectEvent();
                }

                // Shows the panel that matches currentStep as set above.
                SwitchViewPanel();
                

            }
        }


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
        
        private void SetlblDownloadComponent(string text)
        {
            lblDownloadComponent.Text = text;
        }
        /// <summary>
        /// Called by btnNext from the MissingComponent step; it moves straight to the completion
        /// handling.
        /// </summary>
        private void OnInstallCompleted()
        {
            InstallCompletedCallBack();
        }

        /// <summary>
        /// Created in the constructor and disposed in S40ExportForm_FormClosed.
        /// </summary>
        private DriverDetchor.MSG_X frmMsg;

        /// <summary>
        /// Opens the wizard on the export folder's parent; on return folder is the dated folder
        /// it made.
        /// </summary>
        public static DialogResult ShowDialog(ref string folder, string langFile)
        {
            // Uses the iPhone skin and every export option.
            return ShowDialog(ref folder, langFile, PlatForm.iPhone, ExportOption.AppShare | ExportOption.Audio | ExportOption.CallLog | ExportOption.Contacts | ExportOption.Messages);
        }

        public static DialogResult ShowDialog(ref string folder, string langFile, PlatForm plat, ExportOption option)
        {
            // Passes true for skipConnectPanel and null for resx, so the skin comes from plat. The
            // dated folder is read back before the form is disposed.
            using (S40ExportForm form = new S40ExportForm(folder, langFile, plat, option, true, null))
            {
                DialogResult result = form.ShowDialog();
                folder = form.ndFolder;
                return result;
            }
        }

        /// <summary>
        /// Both buttons take their images from the resolved resources; PressedImage is given the
        /// hover image.
        /// </summary>
        private void SetSkin()
        {
            this.BackgroundImage = currentResourceInfo.Background;
            this.BackgroundImageLayout = ImageLayout.Stretch;
            foreach (FadeButton button in new FadeButton[] { btnNext, nd_btn_Cancel })
            {
                button.NormalImage = currentResourceInfo.ImageMouseLeave;
                button.DownImage = currentResourceInfo.ImageMouseDown;
                button.PressedImage = currentResourceInfo.ImageMouseHover;
            }
        }

        // 可导出的内容: 联系人, 短信, 通话记录
        private void InitListViewData()
        {
            // The order of these calls sets the row order and therefore the export order.
            AddExportItem(ExportOption.Contacts, "S40SyncGuide.Item.Contacts", "联系人");
            AddExportItem(ExportOption.Messages, "S40SyncGuide.Item.Messages", "短信");
            AddExportItem(ExportOption.CallLog, "S40SyncGuide.Item.CallLog", "通话记录");
        }

        private void AddExportItem(ExportOption item, string key, string text)
        {
            // Adds a row only when every bit of item is set in mOption; with Contacts|CallLog, the
            // Messages row is skipped.
            if ((mOption & item) == item)
            {
                ListViewItem lvwItem = new ListViewItem(LanguageManager.GetInstance().GetString(key, text));
                // This value is later cast to int and passed to Nokia.Export as the node number.
                lvwItem.Tag = item;
                lvwItem.Checked = true;
                lvwExport.Items.Add(lvwItem);
            }
        }

        // 找到的手机记在 m_Info, 导出时交给 Nokia.UsePhone
        private bool ExistNokiaPhone()
        {
            // Takes the first driver that IsS40 accepts; when none matches, m_Info keeps its
            // earlier value.
            DriverInfo phone = DriverHelper.GetDrivers().Find(DriverHelper.IsS40);
            if (phone != null)
            {
                m_Info = phone.DeviceInfo;
            }
            return phone != null;
        }

        // 手机已连接: 等待连接的向导进入选择内容
        private void PhoneConnectEvent()
        {
            pic_iPhoneConnectState.Image = Properties.Resources.connected;
            pic_iPhoneSelectItem.Image = Properties.Resources.connected;
            pic_iPhoneExport.Image = Properties.Resources.connected;
            // The pictures change in every case, but the step only moves forward from
            // ConnectState, so other steps keep their place.
            if (currentStep == OperationStep.ConnectState)
            {
                currentStep = OperationStep.SelectItems;
                btnNext.Enabled = true;
            }
        }

        private void frmMsg_OnDriverDetch(DriverInfo info)
        {
            // Arrivals of other devices are ignored. An S40 arrival refreshes the panel whatever
            // the current step is.
            if (DriverHelper.IsS40(info))
            {
                m_Info = info.DeviceInfo;
                PhoneConnectEvent();
                SwitchViewPanel();
            }
        }

        // 手机拔出: 导出之前回到等待连接
        private void frmMsg_OnDriverRemove(DriverInfo info)
        {
            // Goes back to waiting only when no other S40 phone remains and the wizard is still
            // choosing items; removals in other steps leave the step unchanged.
            if (DriverHelper.IsS40(info) && !ExistNokiaPhone() && currentStep == OperationStep.SelectItems)
            {
                WaitForPhone();
            }
        }

        private void WaitForPhone()
        {
            pic_iPhoneConnectState.Image = Properties.Resources.disconnect;
            currentStep = OperationStep.ConnectState;
            btnNext.Enabled = false;
            SwitchViewPanel();
        }

        /// <summary>
        /// Each step shows exactly one panel; Export and Finished share one.
        /// </summary>
        private void SwitchViewPanel()
        {
            pnl_step_ConnectState.Visible = currentStep == OperationStep.ConnectState;
            pnl_Step_MissingComponent.Visible = currentStep == OperationStep.MissingComponent;
            pnl_Step_InstallComponent.Visible = currentStep == OperationStep.InstallComponent;
            pnl_Step_SelectItem.Visible = currentStep == OperationStep.SelectItems;
            pnl_Step_Export.Visible = currentStep == OperationStep.Export || currentStep == OperationStep.Finished;
        }

        // 组件装好后: 有手机就选择内容, 否则等待连接
        private void InstallCompletedCallBack()
        {
            FinishInstall = true;
            isDownloading = false;
            // Resets to waiting with Next disabled; PhoneConnectEvent then moves on to SelectItems
            // when a phone is already present.
            currentStep = OperationStep.ConnectState;
            btnNext.Enabled = false;
            if (ExistNokiaPhone())
            {
                PhoneConnectEvent();
            }
            SwitchViewPanel();
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            // Steps not listed here do nothing on a click.
            switch (currentStep)
            {
                case OperationStep.MissingComponent:
                    // The components have no download address here: the install ends at once.
                    currentStep = OperationStep.InstallComponent;
                    SwitchViewPanel();
                    OnInstallCompleted();
                    break;
                case OperationStep.SelectItems:
                    // Stops on an empty selection and shows the prompt, leaving the step
                    // unchanged.
                    if (lvwExport.CheckedItems.Count == 0)
                    {
                        MessageBox.Show(LanguageManager.GetInstance().GetString("iPhoneSyncGuide.Message.SelectExportItem", "待转内容选择"), this.Text);
                        return;
                    }
                    // 手机已拔出: 回到等待连接
                    if (!Nokia.UsePhone(m_Info.DeviceType, m_Info.HardwareId, m_Info.AttachedTo))
                    {
                        WaitForPhone();
                        return;
                    }
                    currentStep = OperationStep.Export;
                    btnNext.Enabled = false;
                    SwitchViewPanel();
                    // Resets the row index and the failure list before the first row, so a second
                    // run starts clean.
                    m_nItem = 0;
                    mFailedItems.Clear();
                    ExportItem();
                    break;
                case OperationStep.Finished:
                    this.DialogResult = DialogResult.OK;
                    this.Close();
                    break;
            }
        }

        // The native side calls these from its own thread, also after the wizard has closed: they
        // stay alive in static fields and only leave the state that timer1 reads.
        private static readonly Nokia._Pro m_Pro = new Nokia._Pro(OnExportProgress);
        /// <summary>
        /// Sets m_nEnded to 0 while a row is running, 1 when it succeeds and -1 when it fails. It
        /// is volatile so writes from the native thread reach the timer.
        /// </summary>
        private static readonly Nokia._fun m_End = new Nokia._fun(OnExportEnd);
        private static volatile int m_nEnded = 0;
        private List<string> mFailedItems = new List<string>();

        private static void OnExportProgress(int nNode, int nPercent)
        {
            m_nStep = nPercent;
        }

        private static void OnExportEnd(int nNode, bool bSuccess)
        {
            m_nEnded = bSuccess ? 1 : -1;
        }

        // 导出第 m_nItem 个选中的内容 (节点号即 ExportOption 的值)
        private void ExportItem()
        {
            // m_nItem is always below the checked count here: btnNext checks for at least one row,
            // and timer1_Tick checks the bound before calling again.
            ListViewItem item = lvwExport.CheckedItems[m_nItem];
            int count = lvwExport.CheckedItems.Count;
            lblMain.Text = string.Format("{0} ({1}/{2})", LanguageManager.GetInstance().GetString("S40SyncGuide.Label.Exporting", "正在导出, 请不要断开手机"), m_nItem + 1, count);
            // Percentage of rows already done: with three rows and m_nItem 1, the bar shows 33.
            pgbMain.Value = m_nItem * 100 / count;
            lblSub.Text = item.Text;
            pgbSub.Value = 0;
            m_nStep = 0;
            // Both flags are cleared before the native call, so a result left over from the
            // previous row is not read.
            m_nEnded = 0;
            // When the call itself fails, the end flag is set to -1, so the next tick records the
            // failure and moves on.
            if (!Nokia.Export(m_Pro, m_End, (int)(ExportOption)item.Tag))
            {
                m_nEnded = -1;
            }
            timer1.Start();
        }

        // 显示当前内容的进度; 一项结束后导出下一项, 全部结束后进入完成页
        private void timer1_Tick(object sender, EventArgs e)
        {
            // Progress is copied on every tick, even while the row is still running.
            pgbSub.Value = m_nStep;
            if (m_nEnded == 0)
            {
                return;
            }
            // Stopped before ExportItem so that the next row starts the timer again from a stopped
            // state.
            timer1.Stop();
            if (m_nEnded < 0)
            {
                // Records the row by its displayed text, which is listed on the finish panel.
                mFailedItems.Add(lvwExport.CheckedItems[m_nItem].Text);
            }
            m_nItem++;
            if (m_nItem < lvwExport.CheckedItems.Count)
            {
                ExportItem();
                return;
            }
            // In Finished, btnNext closes the dialog with OK.
            currentStep = OperationStep.Finished;
            pgbMain.Value = 100;
            lblMain.Text = LanguageManager.GetInstance().GetString("S40SyncGuide.Label.ExportSuccess", "导出完成");
            // Shows the import prompt when nothing failed; otherwise shows the failure label
            // followed by the comma-separated names of the failed rows.
            lblSub.Text = mFailedItems.Count == 0
                ? LanguageManager.GetInstance().GetString("S40SyncGuide.Label.NextImport", "单击“下一步”将数据导入 iPhone")
                : LanguageManager.GetInstance().GetString("S40SyncGuide.Label.ExportFailed", "未能导出:") + " " + string.Join(", ", mFailedItems.ToArray());
            btnNext.Enabled = true;
        }

        private void nd_btn_Cancel_Click(object sender, EventArgs e)
        {
            // Closes with Cancel from any step; ShowDialog still returns the dated folder.
            isCancel = true;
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
            // Flips each row separately, so rows that were checked become unchecked and the others
            // become checked.
            foreach (ListViewItem item in lvwExport.Items) item.Checked = !item.Checked;
        }

        private void S40ExportForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // The handlers are removed before frmMsg is disposed, so the closed form gets no
            // further device events.
            frmMsg.OnDriverDetch -= new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverDetch);
            frmMsg.OnDriverRemove -= new DriverDetchor.DoDriverDetchHandler(frmMsg_OnDriverRemove);
            frmMsg.Dispose();
        }
    }
}
