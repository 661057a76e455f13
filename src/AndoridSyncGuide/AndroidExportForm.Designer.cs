namespace AndoridSyncGuide
{
    partial class AndroidExportForm
    {
        private GDIControlLib.Controls.RoundPanel ndPnlMain;
        private System.Windows.Forms.Panel pnl_Step_5;
        private System.Windows.Forms.Label lblSub;
        private GDIControlLib.Controls.ProgressBar pgbSub;
        private System.Windows.Forms.Panel pnl_Step_4;
        private System.Windows.Forms.ListView lvwExport;
        private System.Windows.Forms.Panel pnl_Bottom;
        private System.Windows.Forms.Label lblFAdded;
        private GDIControlLib.Controls.FadeButton btnSelectInv;
        private GDIControlLib.Controls.FadeButton btnSelectNon;
        private GDIControlLib.Controls.FadeButton btnSelectAll;
        private System.Windows.Forms.Label lblMain;
        private GDIControlLib.Controls.ProgressBar pgbMain;
        private GDIControlLib.Controls.FadeButton nd_btn_Cancel;
        private GDIControlLib.Controls.FadeButton btnNext;
        private System.Windows.Forms.PictureBox pic4;
        private System.Windows.Forms.Panel pnl_Step2_Fill;
        private System.Windows.Forms.Panel pnl_Step2_Left;
        private System.Windows.Forms.Panel pnl_Step_2;
        private System.Windows.Forms.Panel pnl_Step_3;
        private System.Windows.Forms.PictureBox pic2;
        private System.Windows.Forms.PictureBox pic3;
        private System.Windows.Forms.Label lblNextTip;
        private System.Windows.Forms.ListView lvComponent;
        private System.Windows.Forms.Label lblMissingComponent;
        private GDIControlLib.Controls.ProgressBar progressBar1;
        private System.Windows.Forms.Label lblPercentage;
        private System.Windows.Forms.Label lblFileSize;
        private System.Windows.Forms.Label lblDownloadComponent;
        private GDIControlLib.Controls.ProgressBar pgbDownload;
        private System.Windows.Forms.Panel pnlExportFinish;
        private System.Windows.Forms.Label lblNextImport;
        private System.Windows.Forms.Label lblSuccess;
        private System.Windows.Forms.Panel pnl_Step_1;
        private System.Windows.Forms.Label lblStatus;
        private System.Windows.Forms.Label lblMessage;
        private System.Windows.Forms.PictureBox pic1;
        private System.Windows.Forms.Panel pnlProcess;// 升级手机搜索, 联机中等界面

        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.Label lblCloseSysTip;
        private System.Windows.Forms.PictureBox pbxLoading;
        private System.Windows.Forms.Label lblDebugMode;
        private ndAnimation ndAnimation1;
        private GDIControlLib.Skins.ProgressBarSkin progressBarSkin1;
        private GDIControlLib.Controls.ProgressBar progressBar2;

        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows 窗体设计器生成的代码

        /// <summary>
        /// 设计器支持所需的方法 - 不要
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AndroidExportForm));
            this.ndPnlMain = new GDIControlLib.Controls.RoundPanel();
            this.pnl_Step_5 = new System.Windows.Forms.Panel();
            this.lblCloseSysTip = new System.Windows.Forms.Label();
            this.lblSub = new System.Windows.Forms.Label();
            this.pgbSub = new GDIControlLib.Controls.ProgressBar();
            this.progressBarSkin1 = new GDIControlLib.Skins.ProgressBarSkin();
            this.pnl_Step_4 = new System.Windows.Forms.Panel();
            this.lvwExport = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.pnl_Bottom = new System.Windows.Forms.Panel();
            this.lblFAdded = new System.Windows.Forms.Label();
            this.btnSelectInv = new GDIControlLib.Controls.FadeButton();
            this.btnSelectNon = new GDIControlLib.Controls.FadeButton();
            this.btnSelectAll = new GDIControlLib.Controls.FadeButton();
            this.lblMain = new System.Windows.Forms.Label();
            this.pgbMain = new GDIControlLib.Controls.ProgressBar();
            this.nd_btn_Cancel = new GDIControlLib.Controls.FadeButton();
            this.btnNext = new GDIControlLib.Controls.FadeButton();
            this.pic4 = new System.Windows.Forms.PictureBox();
            this.pnl_Step2_Fill = new System.Windows.Forms.Panel();
            this.pnl_Step2_Left = new System.Windows.Forms.Panel();
            this.pnl_Step_2 = new System.Windows.Forms.Panel();
            this.pnl_Step_3 = new System.Windows.Forms.Panel();
            this.lblNextTip = new System.Windows.Forms.Label();
            this.pic2 = new System.Windows.Forms.PictureBox();
            this.pic3 = new System.Windows.Forms.PictureBox();
            this.lblDebugMode = new System.Windows.Forms.Label();
            this.lvComponent = new System.Windows.Forms.ListView();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.lblMissingComponent = new System.Windows.Forms.Label();
            this.progressBar1 = new GDIControlLib.Controls.ProgressBar();
            this.lblPercentage = new System.Windows.Forms.Label();
            this.lblFileSize = new System.Windows.Forms.Label();
            this.lblDownloadComponent = new System.Windows.Forms.Label();
            this.pgbDownload = new GDIControlLib.Controls.ProgressBar();
            this.pnlExportFinish = new System.Windows.Forms.Panel();
            this.lblNextImport = new System.Windows.Forms.Label();
            this.lblSuccess = new System.Windows.Forms.Label();
            this.pnl_Step_1 = new System.Windows.Forms.Panel();
            this.pnlProcess = new System.Windows.Forms.Panel();
            this.lblStatus = new System.Windows.Forms.Label();
            this.lblMessage = new System.Windows.Forms.Label();
            this.pic1 = new System.Windows.Forms.PictureBox();
            this.pbxLoading = new System.Windows.Forms.PictureBox();
            this.ndAnimation1 = new AndoridSyncGuide.ndAnimation();
            this.progressBar2 = new GDIControlLib.Controls.ProgressBar();
            this.ndPnlMain.SuspendLayout();
            this.pnl_Step_5.SuspendLayout();
            this.pnl_Step_4.SuspendLayout();
            this.pnl_Bottom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pic4)).BeginInit();
            this.pnl_Step_3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pic2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pic3)).BeginInit();
            this.pnlExportFinish.SuspendLayout();
            this.pnl_Step_1.SuspendLayout();
            this.pnlProcess.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pic1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pbxLoading)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ndAnimation1)).BeginInit();
            this.SuspendLayout();
            // 
            // ndPnlMain
            // 
            resources.ApplyResources(this.ndPnlMain, "ndPnlMain");
            this.ndPnlMain.BackColor = System.Drawing.Color.White;
            this.ndPnlMain.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(205)))), ((int)(((byte)(232)))));
            this.ndPnlMain.BorderWidth = 1;
            this.ndPnlMain.Controls.Add(this.pnl_Step_5);
            this.ndPnlMain.Controls.Add(this.pnl_Step_2);
            this.ndPnlMain.Controls.Add(this.pnl_Step_3);
            this.ndPnlMain.Controls.Add(this.pnlExportFinish);
            this.ndPnlMain.Controls.Add(this.pnl_Step_1);
            this.ndPnlMain.CornerRadius = 5;
            this.ndPnlMain.Name = "ndPnlMain";
            this.ndPnlMain.ShowCloseButton = false;
            // 
            // pnl_Step_5
            // 
            resources.ApplyResources(this.pnl_Step_5, "pnl_Step_5");
            this.pnl_Step_5.BackColor = System.Drawing.Color.Transparent;
            this.pnl_Step_5.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.dev_box_l;
            this.pnl_Step_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pnl_Step_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl_Step_5.Controls.Add(this.lblCloseSysTip);
            this.pnl_Step_5.Controls.Add(this.lblSub);
            this.pnl_Step_5.Controls.Add(this.pgbSub);
            this.pnl_Step_5.Name = "pnl_Step_5";
            // 
            // lblCloseSysTip
            // 
            resources.ApplyResources(this.lblCloseSysTip, "lblCloseSysTip");
            this.lblCloseSysTip.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(110)))), ((int)(((byte)(110)))), ((int)(((byte)(110)))));
            this.lblCloseSysTip.Name = "lblCloseSysTip";
            // 
            // lblSub
            // 
            resources.ApplyResources(this.lblSub, "lblSub");
            this.lblSub.Name = "lblSub";
            // 
            // pgbSub
            // 
            this.pgbSub.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(160)))), ((int)(((byte)(160)))), ((int)(((byte)(160)))));
            this.pgbSub.CaptionVisible = false;
            this.pgbSub.CornerRadius = 5;
            resources.ApplyResources(this.pgbSub, "pgbSub");
            this.pgbSub.Name = "pgbSub";
            this.pgbSub.Skin = this.progressBarSkin1;
            // 
            // progressBarSkin1
            // 
            this.progressBarSkin1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(90)))), ((int)(((byte)(169)))), ((int)(((byte)(230)))));
            // 
            // pnl_Step_4
            // 
            resources.ApplyResources(this.pnl_Step_4, "pnl_Step_4");
            this.pnl_Step_4.BackColor = System.Drawing.Color.Transparent;
            this.pnl_Step_4.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.Back_Music;
            this.pnl_Step_4.ContextMenuStrip = this.ndPnlMain.ContextMenuStrip;
            this.pnl_Step_4.Controls.Add(this.lvwExport);
            this.pnl_Step_4.Controls.Add(this.pnl_Bottom);
            this.pnl_Step_4.Name = "pnl_Step_4";
            // 
            // lvwExport
            // 
            this.lvwExport.BackColor = System.Drawing.Color.White;
            this.lvwExport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lvwExport.CheckBoxes = true;
            this.lvwExport.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1});
            resources.ApplyResources(this.lvwExport, "lvwExport");
            this.lvwExport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.lvwExport.HideSelection = false;
            this.lvwExport.Name = "lvwExport";
            this.lvwExport.UseCompatibleStateImageBehavior = false;
            this.lvwExport.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            resources.ApplyResources(this.columnHeader1, "columnHeader1");
            // 
            // pnl_Bottom
            // 
            resources.ApplyResources(this.pnl_Bottom, "pnl_Bottom");
            this.pnl_Bottom.BackColor = System.Drawing.Color.Transparent;
            this.pnl_Bottom.Controls.Add(this.lblFAdded);
            this.pnl_Bottom.Controls.Add(this.btnSelectInv);
            this.pnl_Bottom.Controls.Add(this.btnSelectNon);
            this.pnl_Bottom.Controls.Add(this.btnSelectAll);
            this.pnl_Bottom.Name = "pnl_Bottom";
            // 
            // lblFAdded
            // 
            resources.ApplyResources(this.lblFAdded, "lblFAdded");
            this.lblFAdded.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(110)))), ((int)(((byte)(110)))), ((int)(((byte)(110)))));
            this.lblFAdded.Name = "lblFAdded";
            // 
            // btnSelectInv
            // 
            resources.ApplyResources(this.btnSelectInv, "btnSelectInv");
            this.btnSelectInv.BackColor = System.Drawing.Color.Transparent;
            this.btnSelectInv.ForeColor = System.Drawing.SystemColors.ControlText;
            this.btnSelectInv.Name = "btnSelectInv";
            this.btnSelectInv.NormalImage = global::AndoridSyncGuide.Properties.Resources.btn_reverse_normal;
            this.btnSelectInv.PressedImage = global::AndoridSyncGuide.Properties.Resources.btn_reverse_hover;
            this.btnSelectInv.DownImage = global::AndoridSyncGuide.Properties.Resources.btn_reverse_down;
            this.btnSelectInv.Sizeable = true;
            this.btnSelectInv.BorderWidth = 3;
            this.btnSelectInv.Click += new System.EventHandler(this.btnSelectInv_Click);
            // 
            // btnSelectNon
            // 
            resources.ApplyResources(this.btnSelectNon, "btnSelectNon");
            this.btnSelectNon.BackColor = System.Drawing.Color.Transparent;
            this.btnSelectNon.ForeColor = System.Drawing.SystemColors.ControlText;
            this.btnSelectNon.Name = "btnSelectNon";
            this.btnSelectNon.NormalImage = global::AndoridSyncGuide.Properties.Resources.btn_cancel_all_normal;
            this.btnSelectNon.PressedImage = global::AndoridSyncGuide.Properties.Resources.btn_cancel_all_hover;
            this.btnSelectNon.DownImage = global::AndoridSyncGuide.Properties.Resources.btn_cancel_all_down;
            this.btnSelectNon.Sizeable = true;
            this.btnSelectNon.BorderWidth = 3;
            this.btnSelectNon.Click += new System.EventHandler(this.btnSelectNone_Click);
            // 
            // btnSelectAll
            // 
            resources.ApplyResources(this.btnSelectAll, "btnSelectAll");
            this.btnSelectAll.BackColor = System.Drawing.Color.Transparent;
            this.btnSelectAll.ForeColor = System.Drawing.SystemColors.ControlText;
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.NormalImage = global::AndoridSyncGuide.Properties.Resources.btn_select_all_normal;
            this.btnSelectAll.PressedImage = global::AndoridSyncGuide.Properties.Resources.btn_select_all_hover;
            this.btnSelectAll.DownImage = global::AndoridSyncGuide.Properties.Resources.btn_select_all_down;
            this.btnSelectAll.Sizeable = true;
            this.btnSelectAll.BorderWidth = 3;
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // lblMain
            // 
            resources.ApplyResources(this.lblMain, "lblMain");
            this.lblMain.Name = "lblMain";
            // 
            // pgbMain
            // 
            this.pgbMain.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(160)))), ((int)(((byte)(160)))), ((int)(((byte)(160)))));
            this.pgbMain.CaptionVisible = false;
            this.pgbMain.CornerRadius = 5;
            resources.ApplyResources(this.pgbMain, "pgbMain");
            this.pgbMain.Name = "pgbMain";
            this.pgbMain.Skin = this.progressBarSkin1;
            // 
            // nd_btn_Cancel
            // 
            resources.ApplyResources(this.nd_btn_Cancel, "nd_btn_Cancel");
            this.nd_btn_Cancel.BackColor = System.Drawing.Color.Transparent;
            this.nd_btn_Cancel.ForeColor = System.Drawing.SystemColors.ControlText;
            this.nd_btn_Cancel.Name = "nd_btn_Cancel";
            this.nd_btn_Cancel.NormalImage = global::AndoridSyncGuide.Properties.Resources.btnCancelNormal;
            this.nd_btn_Cancel.PressedImage = global::AndoridSyncGuide.Properties.Resources.btnCancelNormal;
            this.nd_btn_Cancel.Sizeable = true;
            this.nd_btn_Cancel.BorderWidth = 3;
            this.nd_btn_Cancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnNext
            // 
            resources.ApplyResources(this.btnNext, "btnNext");
            this.btnNext.BackColor = System.Drawing.Color.Transparent;
            this.btnNext.ForeColor = System.Drawing.SystemColors.ControlText;
            this.btnNext.Name = "btnNext";
            this.btnNext.NormalImage = global::AndoridSyncGuide.Properties.Resources.btn_Export_blue;
            this.btnNext.PressedImage = global::AndoridSyncGuide.Properties.Resources.btn_Export_blue_p;
            this.btnNext.DownImage = global::AndoridSyncGuide.Properties.Resources.btn_Export_blue_p;
            this.btnNext.Sizeable = true;
            this.btnNext.BorderWidth = 3;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // pic4
            // 
            resources.ApplyResources(this.pic4, "pic4");
            this.pic4.Name = "pic4";
            this.pic4.TabStop = false;
            // 
            // pnl_Step2_Fill
            // 
            resources.ApplyResources(this.pnl_Step2_Fill, "pnl_Step2_Fill");
            this.pnl_Step2_Fill.Name = "pnl_Step2_Fill";
            // 
            // pnl_Step2_Left
            // 
            resources.ApplyResources(this.pnl_Step2_Left, "pnl_Step2_Left");
            this.pnl_Step2_Left.Name = "pnl_Step2_Left";
            // 
            // pnl_Step_2
            // 
            this.pnl_Step_2.BackColor = System.Drawing.Color.White;
            this.pnl_Step_2.ContextMenuStrip = this.ndPnlMain.ContextMenuStrip;
            this.pnl_Step_2.Controls.Add(this.pnl_Step_4);
            resources.ApplyResources(this.pnl_Step_2, "pnl_Step_2");
            this.pnl_Step_2.Name = "pnl_Step_2";
            // 
            // pnl_Step_3
            // 
            resources.ApplyResources(this.pnl_Step_3, "pnl_Step_3");
            this.pnl_Step_3.BackColor = System.Drawing.Color.Transparent;
            this.pnl_Step_3.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.Main_Backgroud;
            this.pnl_Step_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pnl_Step_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl_Step_3.ContextMenuStrip = this.ndPnlMain.ContextMenuStrip;
            this.pnl_Step_3.Controls.Add(this.lblNextTip);
            this.pnl_Step_3.Controls.Add(this.pic2);
            this.pnl_Step_3.Controls.Add(this.pic3);
            this.pnl_Step_3.Controls.Add(this.lblSub);
            this.pnl_Step_3.Controls.Add(this.pgbSub);
            this.pnl_Step_3.Controls.Add(this.lblDebugMode);
            this.pnl_Step_3.Name = "pnl_Step_3";
            this.pnl_Step_3.Paint += new System.Windows.Forms.PaintEventHandler(this.pnl_Step_3_Paint);
            // 
            // lblNextTip
            // 
            resources.ApplyResources(this.lblNextTip, "lblNextTip");
            this.lblNextTip.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(110)))), ((int)(((byte)(110)))), ((int)(((byte)(110)))));
            this.lblNextTip.Name = "lblNextTip";
            // 
            // pic2
            // 
            resources.ApplyResources(this.pic2, "pic2");
            this.pic2.Image = global::AndoridSyncGuide.Properties.Resources.Add_Device_Icon3;
            this.pic2.Name = "pic2";
            this.pic2.TabStop = false;
            // 
            // pic3
            // 
            resources.ApplyResources(this.pic3, "pic3");
            this.pic3.Image = global::AndoridSyncGuide.Properties.Resources.Add_Device_Icon4;
            this.pic3.Name = "pic3";
            this.pic3.TabStop = false;
            // 
            // lblDebugMode
            // 
            resources.ApplyResources(this.lblDebugMode, "lblDebugMode");
            this.lblDebugMode.ForeColor = System.Drawing.Color.Red;
            this.lblDebugMode.Name = "lblDebugMode";
            // 
            // lvComponent
            // 
            resources.ApplyResources(this.lvComponent, "lvComponent");
            this.lvComponent.Name = "lvComponent";
            this.lvComponent.UseCompatibleStateImageBehavior = false;
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "error-icon.ICO");
            this.imageList1.Images.SetKeyName(1, "java-icon.BMP");
            this.imageList1.Images.SetKeyName(2, "files-icon.JPG");
            // 
            // lblMissingComponent
            // 
            resources.ApplyResources(this.lblMissingComponent, "lblMissingComponent");
            this.lblMissingComponent.Name = "lblMissingComponent";
            // 
            // progressBar1
            // 
            resources.ApplyResources(this.progressBar1, "progressBar1");
            this.progressBar1.Name = "progressBar1";
            // 
            // lblPercentage
            // 
            resources.ApplyResources(this.lblPercentage, "lblPercentage");
            this.lblPercentage.Name = "lblPercentage";
            // 
            // lblFileSize
            // 
            resources.ApplyResources(this.lblFileSize, "lblFileSize");
            this.lblFileSize.Name = "lblFileSize";
            // 
            // lblDownloadComponent
            // 
            resources.ApplyResources(this.lblDownloadComponent, "lblDownloadComponent");
            this.lblDownloadComponent.Name = "lblDownloadComponent";
            // 
            // pgbDownload
            // 
            resources.ApplyResources(this.pgbDownload, "pgbDownload");
            this.pgbDownload.Name = "pgbDownload";
            this.pgbDownload.Skin = this.progressBarSkin1;
            // 
            // pnlExportFinish
            // 
            resources.ApplyResources(this.pnlExportFinish, "pnlExportFinish");
            this.pnlExportFinish.BackColor = System.Drawing.Color.Transparent;
            this.pnlExportFinish.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.dev_box_l;
            this.pnlExportFinish.Controls.Add(this.lblNextImport);
            this.pnlExportFinish.Controls.Add(this.lblSuccess);
            this.pnlExportFinish.Name = "pnlExportFinish";
            // 
            // lblNextImport
            // 
            resources.ApplyResources(this.lblNextImport, "lblNextImport");
            this.lblNextImport.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(110)))), ((int)(((byte)(110)))), ((int)(((byte)(110)))));
            this.lblNextImport.Name = "lblNextImport";
            // 
            // lblSuccess
            // 
            resources.ApplyResources(this.lblSuccess, "lblSuccess");
            this.lblSuccess.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(110)))), ((int)(((byte)(110)))), ((int)(((byte)(110)))));
            this.lblSuccess.Name = "lblSuccess";
            // 
            // pnl_Step_1
            // 
            this.pnl_Step_1.BackColor = System.Drawing.Color.White;
            this.pnl_Step_1.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.dev_box_l;
            this.pnl_Step_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.pnl_Step_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl_Step_1.Controls.Add(this.pbxLoading);
            resources.ApplyResources(this.pnl_Step_1, "pnl_Step_1");
            this.pnl_Step_1.Name = "pnl_Step_1";
            // 
            // pnlProcess
            // 
            this.pnlProcess.BackColor = System.Drawing.Color.White;
            this.pnlProcess.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.dev_box_l;
            resources.ApplyResources(this.pnlProcess, "pnlProcess");
            this.pnlProcess.Controls.Add(this.lblStatus);
            this.pnlProcess.Controls.Add(this.lblMessage);
            this.pnlProcess.Controls.Add(this.pic1);
            this.pnlProcess.Name = "pnlProcess";
            // 
            // lblStatus
            // 
            resources.ApplyResources(this.lblStatus, "lblStatus");
            this.lblStatus.ForeColor = System.Drawing.Color.Black;
            this.lblStatus.Name = "lblStatus";
            // 
            // lblMessage
            // 
            resources.ApplyResources(this.lblMessage, "lblMessage");
            this.lblMessage.ForeColor = System.Drawing.Color.Black;
            this.lblMessage.Name = "lblMessage";
            // 
            // pic1
            // 
            resources.ApplyResources(this.pic1, "pic1");
            this.pic1.BackColor = System.Drawing.Color.White;
            this.pic1.Name = "pic1";
            this.pic1.TabStop = false;
            // 
            // pbxLoading
            // 
            resources.ApplyResources(this.pbxLoading, "pbxLoading");
            this.pbxLoading.Image = global::AndoridSyncGuide.Properties.Resources.loading_wheel;
            this.pbxLoading.Name = "pbxLoading";
            this.pbxLoading.TabStop = false;
            // 
            // ndAnimation1
            // 
            resources.ApplyResources(this.ndAnimation1, "ndAnimation1");
            this.ndAnimation1.BackColor = System.Drawing.Color.Transparent;
            this.ndAnimation1.Image = global::AndoridSyncGuide.Properties.Resources.share_record_icon_normal;
            this.ndAnimation1.Margin = new System.Windows.Forms.Padding(0);
            this.ndAnimation1.Name = "ndAnimation1";
            this.ndAnimation1.TabStop = false;
            // 
            // progressBar2
            // 
            resources.ApplyResources(this.progressBar2, "progressBar2");
            this.progressBar2.Name = "progressBar2";
            // 
            // AndroidExportForm
            // 
            resources.ApplyResources(this, "$this");
            this.AcceptButton = this.btnNext;
            this.BackColor = System.Drawing.Color.White;
            this.BackgroundImage = global::AndoridSyncGuide.Properties.Resources.Audio_Select_Background;
            this.CancelButton = this.nd_btn_Cancel;
            this.Controls.Add(this.ndAnimation1);
            this.Controls.Add(this.ndPnlMain);
            this.Controls.Add(this.progressBar2);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AndroidExportForm";
            this.Shadow = false;
            this.ndPnlMain.ResumeLayout(false);
            this.pnl_Step_5.ResumeLayout(false);
            this.pnl_Step_5.PerformLayout();
            this.pnl_Step_4.ResumeLayout(false);
            this.pnl_Bottom.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pic4)).EndInit();
            this.pnl_Step_3.ResumeLayout(false);
            this.pnl_Step_3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pic2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pic3)).EndInit();
            this.pnlExportFinish.ResumeLayout(false);
            this.pnlExportFinish.PerformLayout();
            this.pnl_Step_1.ResumeLayout(false);
            this.pnlProcess.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pic1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pbxLoading)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ndAnimation1)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
}
}
