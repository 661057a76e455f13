namespace S40ExportSyncGuide
{
    partial class S40ExportForm
    {
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ndPnlMain = new GDIControlLib.Controls.RoundPanel();
            this.pnl_step_ConnectState = new System.Windows.Forms.Panel();
            this.pnl_ConnectState = new System.Windows.Forms.Panel();
            this.pic_iPhoneConnectState = new System.Windows.Forms.PictureBox();
            this.lblMessage = new System.Windows.Forms.Label();
            this.lblTips = new System.Windows.Forms.Label();
            this.pnl_Step_MissingComponent = new System.Windows.Forms.Panel();
            this.pnl_StepMissingComponent_Left = new System.Windows.Forms.Panel();
            this.pic_iPhoneMissingComponent = new System.Windows.Forms.PictureBox();
            this.lblMissingComponent = new System.Windows.Forms.Label();
            this.lvComponent = new System.Windows.Forms.ListView();
            this.imageList = new System.Windows.Forms.ImageList(this.components);
            this.lblDownloadTips = new System.Windows.Forms.Label();
            this.pnl_Step_InstallComponent = new System.Windows.Forms.Panel();
            this.pnl_StepInstallComponent_Left = new System.Windows.Forms.Panel();
            this.pic_iPhoneInstallComponent = new System.Windows.Forms.PictureBox();
            this.lblDownloadComponent = new System.Windows.Forms.Label();
            this.pgbDownload = new GDIControlLib.Controls.ProgressBar();
            this.progressBarSkin1 = new GDIControlLib.Skins.ProgressBarSkin();
            this.lblFileSize = new System.Windows.Forms.Label();
            this.lblPercentage = new System.Windows.Forms.Label();
            this.pnl_Step_SelectItem = new System.Windows.Forms.Panel();
            this.pnl_StepSelectItem_Left = new System.Windows.Forms.Panel();
            this.pic_iPhoneSelectItem = new System.Windows.Forms.PictureBox();
            this.pnl_Step2_Fill = new System.Windows.Forms.Panel();
            this.lvwExport = new System.Windows.Forms.ListView();
            this.pnl_Bottom = new System.Windows.Forms.Panel();
            this.lblFAdded = new System.Windows.Forms.Label();
            this.btnSelectAll = new GDIControlLib.Controls.FadeButton();
            this.btnSelectInv = new GDIControlLib.Controls.FadeButton();
            this.btnSelectNon = new GDIControlLib.Controls.FadeButton();
            this.pnl_Step_Export = new System.Windows.Forms.Panel();
            this.pnl_StepExport_Left = new System.Windows.Forms.Panel();
            this.pic_iPhoneExport = new System.Windows.Forms.PictureBox();
            this.lblMain = new System.Windows.Forms.Label();
            this.pgbMain = new GDIControlLib.Controls.ProgressBar();
            this.lblSub = new System.Windows.Forms.Label();
            this.pgbSub = new GDIControlLib.Controls.ProgressBar();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.btnNext = new GDIControlLib.Controls.FadeButton();
            this.nd_btn_Cancel = new GDIControlLib.Controls.FadeButton();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.ndPnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // ndPnlMain
            // 
            this.ndPnlMain.BackColor = System.Drawing.Color.White;
            this.ndPnlMain.BorderColor = System.Drawing.Color.FromArgb(168, 205, 232);
            this.ndPnlMain.BorderWidth = 1;
            this.ndPnlMain.CornerRadius = 5;
            this.ndPnlMain.Controls.Add(this.pnl_step_ConnectState);
            this.ndPnlMain.Controls.Add(this.pnl_Step_MissingComponent);
            this.ndPnlMain.Controls.Add(this.pnl_Step_InstallComponent);
            this.ndPnlMain.Controls.Add(this.pnl_Step_SelectItem);
            this.ndPnlMain.Controls.Add(this.pnl_Step_Export);
            this.ndPnlMain.Location = new System.Drawing.Point(5, 52);
            this.ndPnlMain.Name = "ndPnlMain";
            this.ndPnlMain.Padding = new System.Windows.Forms.Padding(2);
            this.ndPnlMain.Size = new System.Drawing.Size(790, 499);
            // 
            // pnl_step_ConnectState
            // 
            this.pnl_step_ConnectState.Controls.Add(this.lblTips);
            this.pnl_step_ConnectState.Controls.Add(this.lblMessage);
            this.pnl_step_ConnectState.Controls.Add(this.pnl_ConnectState);
            this.pnl_step_ConnectState.Name = "pnl_step_ConnectState";
            this.pnl_ConnectState.Controls.Add(this.pic_iPhoneConnectState);
            this.pnl_ConnectState.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnl_ConnectState.Name = "pnl_ConnectState";
            this.pnl_ConnectState.Width = 250;
            this.pic_iPhoneConnectState.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pic_iPhoneConnectState.Name = "pic_iPhoneConnectState";
            this.pic_iPhoneConnectState.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.lblMessage.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold);
            this.lblMessage.Location = new System.Drawing.Point(270, 60);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(490, 40);
            this.lblTips.Location = new System.Drawing.Point(270, 120);
            this.lblTips.Name = "lblTips";
            this.lblTips.Size = new System.Drawing.Size(490, 200);
            // 
            // pnl_Step_MissingComponent
            // 
            this.pnl_Step_MissingComponent.Controls.Add(this.lblDownloadTips);
            this.pnl_Step_MissingComponent.Controls.Add(this.lvComponent);
            this.pnl_Step_MissingComponent.Controls.Add(this.lblMissingComponent);
            this.pnl_Step_MissingComponent.Controls.Add(this.pnl_StepMissingComponent_Left);
            this.pnl_Step_MissingComponent.Name = "pnl_Step_MissingComponent";
            this.pnl_StepMissingComponent_Left.Controls.Add(this.pic_iPhoneMissingComponent);
            this.pnl_StepMissingComponent_Left.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnl_StepMissingComponent_Left.Name = "pnl_StepMissingComponent_Left";
            this.pnl_StepMissingComponent_Left.Width = 250;
            this.pic_iPhoneMissingComponent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pic_iPhoneMissingComponent.Name = "pic_iPhoneMissingComponent";
            this.pic_iPhoneMissingComponent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.lblMissingComponent.Location = new System.Drawing.Point(270, 40);
            this.lblMissingComponent.Name = "lblMissingComponent";
            this.lblMissingComponent.Size = new System.Drawing.Size(490, 40);
            this.lvComponent.Location = new System.Drawing.Point(270, 90);
            this.lvComponent.Name = "lvComponent";
            this.lvComponent.Size = new System.Drawing.Size(490, 250);
            this.imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.imageList.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList.Images.Add(global::S40ExportSyncGuide.Properties.Resources.Item_Selected);
            this.lblDownloadTips.Location = new System.Drawing.Point(270, 360);
            this.lblDownloadTips.Name = "lblDownloadTips";
            this.lblDownloadTips.Size = new System.Drawing.Size(490, 40);
            // 
            // pnl_Step_InstallComponent
            // 
            this.pnl_Step_InstallComponent.Controls.Add(this.lblPercentage);
            this.pnl_Step_InstallComponent.Controls.Add(this.lblFileSize);
            this.pnl_Step_InstallComponent.Controls.Add(this.pgbDownload);
            this.pnl_Step_InstallComponent.Controls.Add(this.lblDownloadComponent);
            this.pnl_Step_InstallComponent.Controls.Add(this.pnl_StepInstallComponent_Left);
            this.pnl_Step_InstallComponent.Name = "pnl_Step_InstallComponent";
            this.pnl_StepInstallComponent_Left.Controls.Add(this.pic_iPhoneInstallComponent);
            this.pnl_StepInstallComponent_Left.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnl_StepInstallComponent_Left.Name = "pnl_StepInstallComponent_Left";
            this.pnl_StepInstallComponent_Left.Width = 250;
            this.pic_iPhoneInstallComponent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pic_iPhoneInstallComponent.Name = "pic_iPhoneInstallComponent";
            this.pic_iPhoneInstallComponent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.lblDownloadComponent.Location = new System.Drawing.Point(270, 120);
            this.lblDownloadComponent.Name = "lblDownloadComponent";
            this.lblDownloadComponent.Size = new System.Drawing.Size(490, 40);
            this.pgbDownload.BorderColor = System.Drawing.Color.FromArgb(160, 160, 160);
            this.pgbDownload.CornerRadius = 5;
            this.pgbDownload.Location = new System.Drawing.Point(270, 170);
            this.pgbDownload.Name = "pgbDownload";
            this.pgbDownload.Size = new System.Drawing.Size(490, 20);
            this.pgbDownload.Skin = this.progressBarSkin1;
            this.progressBarSkin1.ForeColor = System.Drawing.Color.FromArgb(90, 169, 230);
            this.lblFileSize.Location = new System.Drawing.Point(270, 200);
            this.lblFileSize.Name = "lblFileSize";
            this.lblFileSize.Size = new System.Drawing.Size(240, 20);
            this.lblPercentage.Location = new System.Drawing.Point(520, 200);
            this.lblPercentage.Name = "lblPercentage";
            this.lblPercentage.Size = new System.Drawing.Size(240, 20);
            this.lblPercentage.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // pnl_Step_SelectItem
            // 
            this.pnl_Step_SelectItem.Controls.Add(this.pnl_Step2_Fill);
            this.pnl_Step_SelectItem.Controls.Add(this.pnl_StepSelectItem_Left);
            this.pnl_Step_SelectItem.Name = "pnl_Step_SelectItem";
            this.pnl_StepSelectItem_Left.Controls.Add(this.pic_iPhoneSelectItem);
            this.pnl_StepSelectItem_Left.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnl_StepSelectItem_Left.Name = "pnl_StepSelectItem_Left";
            this.pnl_StepSelectItem_Left.Width = 250;
            this.pic_iPhoneSelectItem.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pic_iPhoneSelectItem.Name = "pic_iPhoneSelectItem";
            this.pic_iPhoneSelectItem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pnl_Step2_Fill.Controls.Add(this.lvwExport);
            this.pnl_Step2_Fill.Controls.Add(this.pnl_Bottom);
            this.pnl_Step2_Fill.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl_Step2_Fill.Name = "pnl_Step2_Fill";
            this.pnl_Step2_Fill.Padding = new System.Windows.Forms.Padding(10);
            this.lvwExport.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvwExport.Name = "lvwExport";
            this.pnl_Bottom.Controls.Add(this.btnSelectNon);
            this.pnl_Bottom.Controls.Add(this.btnSelectInv);
            this.pnl_Bottom.Controls.Add(this.btnSelectAll);
            this.pnl_Bottom.Controls.Add(this.lblFAdded);
            this.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnl_Bottom.Height = 36;
            this.pnl_Bottom.Name = "pnl_Bottom";
            this.lblFAdded.Location = new System.Drawing.Point(0, 10);
            this.lblFAdded.Name = "lblFAdded";
            this.lblFAdded.Size = new System.Drawing.Size(200, 20);
            this.btnSelectAll.Location = new System.Drawing.Point(220, 6);
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.NormalImage = global::S40ExportSyncGuide.Properties.Resources.SelectAll;
            this.btnSelectAll.Size = new System.Drawing.Size(90, 26);
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            this.btnSelectInv.Location = new System.Drawing.Point(315, 6);
            this.btnSelectInv.Name = "btnSelectInv";
            this.btnSelectInv.NormalImage = global::S40ExportSyncGuide.Properties.Resources.SelectInv;
            this.btnSelectInv.Size = new System.Drawing.Size(90, 26);
            this.btnSelectInv.Click += new System.EventHandler(this.btnSelectInv_Click);
            this.btnSelectNon.Location = new System.Drawing.Point(410, 6);
            this.btnSelectNon.Name = "btnSelectNon";
            this.btnSelectNon.NormalImage = global::S40ExportSyncGuide.Properties.Resources.SelectNone;
            this.btnSelectNon.Size = new System.Drawing.Size(90, 26);
            this.btnSelectNon.Click += new System.EventHandler(this.btnSelectNon_Click);
            // 
            // pnl_Step_Export
            // 
            this.pnl_Step_Export.Controls.Add(this.pictureBox1);
            this.pnl_Step_Export.Controls.Add(this.pgbSub);
            this.pnl_Step_Export.Controls.Add(this.lblSub);
            this.pnl_Step_Export.Controls.Add(this.pgbMain);
            this.pnl_Step_Export.Controls.Add(this.lblMain);
            this.pnl_Step_Export.Controls.Add(this.pnl_StepExport_Left);
            this.pnl_Step_Export.Name = "pnl_Step_Export";
            this.pnl_StepExport_Left.Controls.Add(this.pic_iPhoneExport);
            this.pnl_StepExport_Left.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnl_StepExport_Left.Name = "pnl_StepExport_Left";
            this.pnl_StepExport_Left.Width = 250;
            this.pic_iPhoneExport.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pic_iPhoneExport.Name = "pic_iPhoneExport";
            this.pic_iPhoneExport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.lblMain.Location = new System.Drawing.Point(270, 100);
            this.lblMain.Name = "lblMain";
            this.lblMain.Size = new System.Drawing.Size(490, 20);
            this.pgbMain.BorderColor = System.Drawing.Color.FromArgb(160, 160, 160);
            this.pgbMain.CornerRadius = 5;
            this.pgbMain.Location = new System.Drawing.Point(270, 125);
            this.pgbMain.Name = "pgbMain";
            this.pgbMain.Size = new System.Drawing.Size(490, 20);
            this.pgbMain.Skin = this.progressBarSkin1;
            this.lblSub.Location = new System.Drawing.Point(270, 170);
            this.lblSub.Name = "lblSub";
            this.lblSub.Size = new System.Drawing.Size(490, 20);
            this.pgbSub.BorderColor = System.Drawing.Color.FromArgb(160, 160, 160);
            this.pgbSub.CornerRadius = 5;
            this.pgbSub.Location = new System.Drawing.Point(270, 195);
            this.pgbSub.Name = "pgbSub";
            this.pgbSub.Size = new System.Drawing.Size(490, 20);
            this.pgbSub.Skin = this.progressBarSkin1;
            this.pictureBox1.Image = global::S40ExportSyncGuide.Properties.Resources.ExportData;
            this.pictureBox1.Location = new System.Drawing.Point(270, 240);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(490, 200);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            // 
            // btnNext
            // 
            this.btnNext.Location = new System.Drawing.Point(590, 560);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(95, 30);
            this.btnNext.Sizeable = true;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // nd_btn_Cancel
            // 
            this.nd_btn_Cancel.Location = new System.Drawing.Point(695, 560);
            this.nd_btn_Cancel.Name = "nd_btn_Cancel";
            this.nd_btn_Cancel.Size = new System.Drawing.Size(95, 30);
            this.nd_btn_Cancel.Sizeable = true;
            this.nd_btn_Cancel.Click += new System.EventHandler(this.nd_btn_Cancel_Click);
            // 
            // timer1
            // 
            this.timer1.Interval = 200;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // S40ExportForm
            // 
            this.ClientSize = new System.Drawing.Size(800, 600);
            this.Controls.Add(this.ndPnlMain);
            this.Controls.Add(this.btnNext);
            this.Controls.Add(this.nd_btn_Cancel);
            this.Name = "S40ExportForm";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.S40ExportForm_FormClosed);
            this.ndPnlMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
