namespace SymbianDevice
{
    partial class SymbianExportForm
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
            this.panel1 = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.ndPnlMain = new GDIControlLib.Controls.RoundPanel();
            this.pnlDisconnet = new System.Windows.Forms.Panel();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.lblStatus = new System.Windows.Forms.Label();
            this.lblMessage = new System.Windows.Forms.Label();
            this.pnlTipsMissingDriver = new System.Windows.Forms.Panel();
            this.pnl1 = new System.Windows.Forms.Panel();
            this.pbTipsMissingDriver = new System.Windows.Forms.PictureBox();
            this.label4 = new System.Windows.Forms.Label();
            this.lvMissingDriver = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.lblDownloadTips = new System.Windows.Forms.Label();
            this.pnlDownloadAndCheckServer = new System.Windows.Forms.Panel();
            this.pbDownloadAndCheckServer = new System.Windows.Forms.PictureBox();
            this.pnlDownload = new System.Windows.Forms.Panel();
            this.lblDownloadComponent = new System.Windows.Forms.Label();
            this.pgbDownload = new GDIControlLib.Controls.ProgressBar();
            this.progressBarSkin1 = new GDIControlLib.Skins.ProgressBarSkin();
            this.lblFileSize1 = new System.Windows.Forms.Label();
            this.lblPercentage1 = new System.Windows.Forms.Label();
            this.lblDownloadFinish = new System.Windows.Forms.Label();
            this.pnlServerCheck = new System.Windows.Forms.Panel();
            this.lblServerCheckTips = new System.Windows.Forms.Label();
            this.lblCheckServer = new System.Windows.Forms.Label();
            this.lblCompatibility = new System.Windows.Forms.Label();
            this.pnlCheckServering = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.lblWaitTips = new System.Windows.Forms.Label();
            this.progress = new GDIControlLib.Controls.ProgressBar();
            this.pnlChooseFuncItem = new System.Windows.Forms.Panel();
            this.pbChooseFuncItem = new System.Windows.Forms.PictureBox();
            this.panel2 = new System.Windows.Forms.Panel();
            this.lvwExport = new System.Windows.Forms.ListView();
            this.pnl_Bottom = new System.Windows.Forms.Panel();
            this.lblFAdded = new System.Windows.Forms.Label();
            this.btnSelectAll = new GDIControlLib.Controls.FadeButton();
            this.btnSelectInv = new GDIControlLib.Controls.FadeButton();
            this.btnSelectNon = new GDIControlLib.Controls.FadeButton();
            this.pnlExportProgress = new System.Windows.Forms.Panel();
            this.pbExportFinish = new System.Windows.Forms.PictureBox();
            this.lblMain = new System.Windows.Forms.Label();
            this.pgbMain = new GDIControlLib.Controls.ProgressBar();
            this.lblSub = new System.Windows.Forms.Label();
            this.pgbSub = new GDIControlLib.Controls.ProgressBar();
            this.btnNext = new GDIControlLib.Controls.FadeButton();
            this.nd_btn_Cancel = new GDIControlLib.Controls.FadeButton();
            this.ndPnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.Transparent;
            this.panel1.Controls.Add(this.label1);
            this.panel1.Location = new System.Drawing.Point(5, 5);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(790, 44);
            this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold);
            this.label1.Name = "label1";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // ndPnlMain
            // 
            this.ndPnlMain.BackColor = System.Drawing.Color.White;
            this.ndPnlMain.BorderColor = System.Drawing.Color.FromArgb(168, 205, 232);
            this.ndPnlMain.BorderWidth = 1;
            this.ndPnlMain.CornerRadius = 5;
            this.ndPnlMain.Controls.Add(this.pnlDisconnet);
            this.ndPnlMain.Controls.Add(this.pnlTipsMissingDriver);
            this.ndPnlMain.Controls.Add(this.pnlDownloadAndCheckServer);
            this.ndPnlMain.Controls.Add(this.pnlChooseFuncItem);
            this.ndPnlMain.Controls.Add(this.pnlExportProgress);
            this.ndPnlMain.Location = new System.Drawing.Point(5, 52);
            this.ndPnlMain.Name = "ndPnlMain";
            this.ndPnlMain.Padding = new System.Windows.Forms.Padding(2);
            this.ndPnlMain.Size = new System.Drawing.Size(790, 499);
            // 
            // pnlDisconnet
            // 
            this.pnlDisconnet.Controls.Add(this.lblMessage);
            this.pnlDisconnet.Controls.Add(this.lblStatus);
            this.pnlDisconnet.Controls.Add(this.pictureBox1);
            this.pnlDisconnet.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlDisconnet.Name = "pnlDisconnet";
            this.pictureBox1.Dock = System.Windows.Forms.DockStyle.Left;
            this.pictureBox1.Image = global::SymbianDevice.Properties.Resources.nokiaoff;
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(250, 495);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.lblStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold);
            this.lblStatus.Location = new System.Drawing.Point(270, 60);
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Size = new System.Drawing.Size(490, 40);
            this.lblMessage.Location = new System.Drawing.Point(270, 120);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(490, 200);
            // 
            // pnlTipsMissingDriver
            // 
            this.pnlTipsMissingDriver.Controls.Add(this.lblDownloadTips);
            this.pnlTipsMissingDriver.Controls.Add(this.lvMissingDriver);
            this.pnlTipsMissingDriver.Controls.Add(this.label4);
            this.pnlTipsMissingDriver.Controls.Add(this.pnl1);
            this.pnlTipsMissingDriver.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTipsMissingDriver.Name = "pnlTipsMissingDriver";
            this.pnl1.Controls.Add(this.pbTipsMissingDriver);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnl1.Name = "pnl1";
            this.pnl1.Width = 250;
            this.pbTipsMissingDriver.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pbTipsMissingDriver.Image = global::SymbianDevice.Properties.Resources.nokiaoff;
            this.pbTipsMissingDriver.Name = "pbTipsMissingDriver";
            this.pbTipsMissingDriver.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.label4.Location = new System.Drawing.Point(270, 40);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(490, 40);
            this.lvMissingDriver.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { this.columnHeader1 });
            this.lvMissingDriver.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.lvMissingDriver.Location = new System.Drawing.Point(270, 90);
            this.lvMissingDriver.Name = "lvMissingDriver";
            this.lvMissingDriver.Size = new System.Drawing.Size(490, 250);
            this.lvMissingDriver.SmallImageList = this.imageList1;
            this.lvMissingDriver.View = System.Windows.Forms.View.Details;
            this.columnHeader1.Width = 460;
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList1.Images.Add(global::SymbianDevice.Properties.Resources.Item_Selected);
            this.lblDownloadTips.Location = new System.Drawing.Point(270, 360);
            this.lblDownloadTips.Name = "lblDownloadTips";
            this.lblDownloadTips.Size = new System.Drawing.Size(490, 40);
            // 
            // pnlDownloadAndCheckServer
            // 
            this.pnlDownloadAndCheckServer.Controls.Add(this.pnlDownload);
            this.pnlDownloadAndCheckServer.Controls.Add(this.pnlServerCheck);
            this.pnlDownloadAndCheckServer.Controls.Add(this.pnlCheckServering);
            this.pnlDownloadAndCheckServer.Controls.Add(this.pbDownloadAndCheckServer);
            this.pnlDownloadAndCheckServer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlDownloadAndCheckServer.Name = "pnlDownloadAndCheckServer";
            this.pbDownloadAndCheckServer.Dock = System.Windows.Forms.DockStyle.Left;
            this.pbDownloadAndCheckServer.Image = global::SymbianDevice.Properties.Resources.nokia;
            this.pbDownloadAndCheckServer.Name = "pbDownloadAndCheckServer";
            this.pbDownloadAndCheckServer.Size = new System.Drawing.Size(250, 495);
            this.pbDownloadAndCheckServer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pnlDownload.Controls.Add(this.lblDownloadFinish);
            this.pnlDownload.Controls.Add(this.lblPercentage1);
            this.pnlDownload.Controls.Add(this.lblFileSize1);
            this.pnlDownload.Controls.Add(this.pgbDownload);
            this.pnlDownload.Controls.Add(this.lblDownloadComponent);
            this.pnlDownload.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlDownload.Name = "pnlDownload";
            this.lblDownloadComponent.Location = new System.Drawing.Point(20, 120);
            this.lblDownloadComponent.Name = "lblDownloadComponent";
            this.lblDownloadComponent.Size = new System.Drawing.Size(490, 40);
            this.pgbDownload.BorderColor = System.Drawing.Color.FromArgb(160, 160, 160);
            this.pgbDownload.CornerRadius = 5;
            this.pgbDownload.Location = new System.Drawing.Point(20, 170);
            this.pgbDownload.Name = "pgbDownload";
            this.pgbDownload.Size = new System.Drawing.Size(490, 20);
            this.pgbDownload.Skin = this.progressBarSkin1;
            this.progressBarSkin1.ForeColor = System.Drawing.Color.FromArgb(90, 169, 230);
            this.lblFileSize1.Location = new System.Drawing.Point(20, 200);
            this.lblFileSize1.Name = "lblFileSize1";
            this.lblFileSize1.Size = new System.Drawing.Size(240, 20);
            this.lblPercentage1.Location = new System.Drawing.Point(270, 200);
            this.lblPercentage1.Name = "lblPercentage1";
            this.lblPercentage1.Size = new System.Drawing.Size(240, 20);
            this.lblPercentage1.TextAlign = System.Drawing.ContentAlignment.TopRight;
            this.lblDownloadFinish.Location = new System.Drawing.Point(20, 240);
            this.lblDownloadFinish.Name = "lblDownloadFinish";
            this.lblDownloadFinish.Size = new System.Drawing.Size(490, 40);
            this.pnlServerCheck.Controls.Add(this.lblCompatibility);
            this.pnlServerCheck.Controls.Add(this.lblCheckServer);
            this.pnlServerCheck.Controls.Add(this.lblServerCheckTips);
            this.pnlServerCheck.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlServerCheck.Name = "pnlServerCheck";
            this.lblServerCheckTips.Location = new System.Drawing.Point(20, 60);
            this.lblServerCheckTips.Name = "lblServerCheckTips";
            this.lblServerCheckTips.Size = new System.Drawing.Size(490, 40);
            this.lblCheckServer.Location = new System.Drawing.Point(20, 110);
            this.lblCheckServer.Name = "lblCheckServer";
            this.lblCheckServer.Size = new System.Drawing.Size(490, 40);
            this.lblCompatibility.Location = new System.Drawing.Point(20, 160);
            this.lblCompatibility.Name = "lblCompatibility";
            this.lblCompatibility.Size = new System.Drawing.Size(490, 60);
            this.pnlCheckServering.Controls.Add(this.progress);
            this.pnlCheckServering.Controls.Add(this.lblWaitTips);
            this.pnlCheckServering.Controls.Add(this.label2);
            this.pnlCheckServering.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlCheckServering.Name = "pnlCheckServering";
            this.label2.Location = new System.Drawing.Point(20, 60);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(490, 40);
            this.lblWaitTips.Location = new System.Drawing.Point(20, 110);
            this.lblWaitTips.Name = "lblWaitTips";
            this.lblWaitTips.Size = new System.Drawing.Size(490, 40);
            this.progress.BorderColor = System.Drawing.Color.FromArgb(160, 160, 160);
            this.progress.CaptionVisible = false;
            this.progress.CornerRadius = 5;
            this.progress.Location = new System.Drawing.Point(20, 160);
            this.progress.Name = "progress";
            this.progress.Size = new System.Drawing.Size(490, 20);
            this.progress.Skin = this.progressBarSkin1;
            // 
            // pnlChooseFuncItem
            // 
            this.pnlChooseFuncItem.Controls.Add(this.panel2);
            this.pnlChooseFuncItem.Controls.Add(this.pbChooseFuncItem);
            this.pnlChooseFuncItem.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlChooseFuncItem.Name = "pnlChooseFuncItem";
            this.pbChooseFuncItem.Dock = System.Windows.Forms.DockStyle.Left;
            this.pbChooseFuncItem.Image = global::SymbianDevice.Properties.Resources.nokia;
            this.pbChooseFuncItem.Name = "pbChooseFuncItem";
            this.pbChooseFuncItem.Size = new System.Drawing.Size(250, 495);
            this.pbChooseFuncItem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.panel2.Controls.Add(this.lvwExport);
            this.panel2.Controls.Add(this.pnl_Bottom);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel2.Name = "panel2";
            this.panel2.Padding = new System.Windows.Forms.Padding(10);
            this.lvwExport.CheckBoxes = true;
            this.lvwExport.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvwExport.FullRowSelect = true;
            this.lvwExport.Name = "lvwExport";
            this.lvwExport.View = System.Windows.Forms.View.Details;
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
            this.btnSelectAll.NormalImage = global::SymbianDevice.Properties.Resources.SelectAll;
            this.btnSelectAll.Size = new System.Drawing.Size(90, 26);
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            this.btnSelectInv.Location = new System.Drawing.Point(315, 6);
            this.btnSelectInv.Name = "btnSelectInv";
            this.btnSelectInv.NormalImage = global::SymbianDevice.Properties.Resources.SelectInv;
            this.btnSelectInv.Size = new System.Drawing.Size(90, 26);
            this.btnSelectInv.Click += new System.EventHandler(this.btnSelectInv_Click);
            this.btnSelectNon.Location = new System.Drawing.Point(410, 6);
            this.btnSelectNon.Name = "btnSelectNon";
            this.btnSelectNon.NormalImage = global::SymbianDevice.Properties.Resources.SelectNone;
            this.btnSelectNon.Size = new System.Drawing.Size(90, 26);
            this.btnSelectNon.Click += new System.EventHandler(this.btnSelectNon_Click);
            // 
            // pnlExportProgress
            // 
            this.pnlExportProgress.Controls.Add(this.pgbSub);
            this.pnlExportProgress.Controls.Add(this.lblSub);
            this.pnlExportProgress.Controls.Add(this.pgbMain);
            this.pnlExportProgress.Controls.Add(this.lblMain);
            this.pnlExportProgress.Controls.Add(this.pbExportFinish);
            this.pnlExportProgress.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlExportProgress.Name = "pnlExportProgress";
            this.pbExportFinish.Dock = System.Windows.Forms.DockStyle.Left;
            this.pbExportFinish.Image = global::SymbianDevice.Properties.Resources.ExportData;
            this.pbExportFinish.Name = "pbExportFinish";
            this.pbExportFinish.Size = new System.Drawing.Size(250, 495);
            this.pbExportFinish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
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
            // SymbianExportForm
            // 
            this.ClientSize = new System.Drawing.Size(800, 600);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.ndPnlMain);
            this.Controls.Add(this.btnNext);
            this.Controls.Add(this.nd_btn_Cancel);
            this.Name = "SymbianExportForm";
            this.Load += new System.EventHandler(this.SymbianExportForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SymbianExportForm_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.SymbianExportForm_FormClosed);
            this.ndPnlMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
