using System.Windows.Forms;
using SymbianDevice.Forms;
using SymbianDevice.Controls;


namespace SymbianDevice
{
	partial class SymbianImportForm
	{
		/// <summary> 
		/// 必需的设计器变量。
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		#region Windows 窗体设计器生成的代码

		/// <summary> 
		/// 设计器支持所需的方法 - 不要
		/// 使用代码编辑器修改此方法的内容。
		/// </summary>
		private void InitializeComponent()
		{
            this.pnlMain = new System.Windows.Forms.Panel();
            this.pnlImportFinish = new System.Windows.Forms.Panel();
            this.lblImportFinish = new System.Windows.Forms.Label();
            this.pbImportFinish = new System.Windows.Forms.PictureBox();
            this.pnlWaitingConnect = new System.Windows.Forms.Panel();
            this.lblMessage = new System.Windows.Forms.Label();
            this.lblStatus = new System.Windows.Forms.Label();
            this.pbWaitingConnect = new System.Windows.Forms.PictureBox();
            this.pnlImportProgress = new System.Windows.Forms.Panel();
            this.pgbMain = new SymbianDevice.Forms.ProgressBar();
            this.lblThirdStep = new System.Windows.Forms.Label();
            this.lblFirstStep = new System.Windows.Forms.Label();
            this.lblSecondStep = new System.Windows.Forms.Label();
            this.ndGifPic = new SymbianDevice.Controls.ndAnimation();
            this.lblSub = new System.Windows.Forms.Label();
            this.pgbSub = new SymbianDevice.Forms.ProgressBar();
            this.lblMain = new System.Windows.Forms.Label();
            this.btnCancel = new SymbianDevice.Forms.ndButton();
            this.btnNext = new SymbianDevice.Forms.ndButton();
            this.btnClose = new SymbianDevice.Forms.ndButton();
            this.btnMinimize = new SymbianDevice.Forms.ndButton();
            this.pnlMain.SuspendLayout();
            this.pnlImportFinish.SuspendLayout();
            this.pnlWaitingConnect.SuspendLayout();
            this.pnlImportProgress.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.BackColor = System.Drawing.Color.Transparent;
            this.pnlMain.Controls.Add(this.pnlImportFinish);
            this.pnlMain.Controls.Add(this.pnlWaitingConnect);
            this.pnlMain.Controls.Add(this.pnlImportProgress);
            this.pnlMain.Location = new System.Drawing.Point(11, 71);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(677, 280);
            this.pnlMain.TabIndex = 18;
            // 
            // pnlImportFinish
            // 
            this.pnlImportFinish.BackColor = System.Drawing.Color.Transparent;
            this.pnlImportFinish.Controls.Add(this.lblImportFinish);
            this.pnlImportFinish.Controls.Add(this.pbImportFinish);
            this.pnlImportFinish.Location = new System.Drawing.Point(0, 0);
            this.pnlImportFinish.Name = "pnlImportFinish";
            this.pnlImportFinish.Size = new System.Drawing.Size(677, 280);
            this.pnlImportFinish.TabIndex = 20;
            this.pnlImportFinish.Visible = false;
            // 
            // lblImportFinish
            // 
            this.lblImportFinish.AutoSize = true;
            this.lblImportFinish.BackColor = System.Drawing.Color.Transparent;
            this.lblImportFinish.Font = new System.Drawing.Font("Verdana", 12F);
            this.lblImportFinish.ForeColor = System.Drawing.Color.Black;
            this.lblImportFinish.Location = new System.Drawing.Point(18, 15);
            this.lblImportFinish.Name = "lblImportFinish";
            this.lblImportFinish.Size = new System.Drawing.Size(162, 20);
            this.lblImportFinish.TabIndex = 5;
            this.lblImportFinish.Text = "恢复已经完成。";
            // 
            // pbImportFinish
            // 
            this.pbImportFinish.BackColor = System.Drawing.Color.Transparent;
            this.pbImportFinish.Image = global::SymbianDevice.Properties.Resources.Symbian_Backup_finish;
            this.pbImportFinish.Location = new System.Drawing.Point(142, 51);
            this.pbImportFinish.Name = "pbImportFinish";
            this.pbImportFinish.Size = new System.Drawing.Size(354, 191);
            this.pbImportFinish.TabIndex = 4;
            this.pbImportFinish.TabStop = false;
            // 
            // pnlWaitingConnect
            // 
            this.pnlWaitingConnect.BackColor = System.Drawing.Color.Transparent;
            this.pnlWaitingConnect.Controls.Add(this.lblMessage);
            this.pnlWaitingConnect.Controls.Add(this.lblStatus);
            this.pnlWaitingConnect.Controls.Add(this.pbWaitingConnect);
            this.pnlWaitingConnect.Location = new System.Drawing.Point(0, 0);
            this.pnlWaitingConnect.Name = "pnlWaitingConnect";
            this.pnlWaitingConnect.Size = new System.Drawing.Size(677, 280);
            this.pnlWaitingConnect.TabIndex = 20;
            // 
            // lblMessage
            // 
            this.lblMessage.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblMessage.ForeColor = System.Drawing.Color.Black;
            this.lblMessage.Location = new System.Drawing.Point(318, 69);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(286, 107);
            this.lblMessage.TabIndex = 3;
            // 
            // lblStatus
            // 
            this.lblStatus.AutoSize = true;
            this.lblStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblStatus.Font = new System.Drawing.Font("Verdana", 12F);
            this.lblStatus.ForeColor = System.Drawing.Color.Black;
            this.lblStatus.Location = new System.Drawing.Point(18, 18);
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Size = new System.Drawing.Size(73, 20);
            this.lblStatus.TabIndex = 2;
            this.lblStatus.Text = "lblStatus";
            // 
            // pbWaitingConnect
            // 
            this.pbWaitingConnect.BackColor = System.Drawing.Color.Transparent;
            this.pbWaitingConnect.Image = global::SymbianDevice.Properties.Resources.Statue_Connect;
            this.pbWaitingConnect.InitialImage = global::SymbianDevice.Properties.Resources.Statue_Connect;
            this.pbWaitingConnect.Location = new System.Drawing.Point(438, 199);
            this.pbWaitingConnect.Name = "pbWaitingConnect";
            this.pbWaitingConnect.Size = new System.Drawing.Size(16, 16);
            this.pbWaitingConnect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.pbWaitingConnect.TabIndex = 6;
            this.pbWaitingConnect.TabStop = false;
            // 
            // pnlImportProgress
            // 
            this.pnlImportProgress.BackColor = System.Drawing.Color.Transparent;
            this.pnlImportProgress.Controls.Add(this.pgbMain);
            this.pnlImportProgress.Controls.Add(this.lblThirdStep);
            this.pnlImportProgress.Controls.Add(this.lblFirstStep);
            this.pnlImportProgress.Controls.Add(this.lblSecondStep);
            this.pnlImportProgress.Controls.Add(this.ndGifPic);
            this.pnlImportProgress.Controls.Add(this.lblSub);
            this.pnlImportProgress.Controls.Add(this.pgbSub);
            this.pnlImportProgress.Controls.Add(this.lblMain);
            this.pnlImportProgress.Location = new System.Drawing.Point(0, 0);
            this.pnlImportProgress.Name = "pnlImportProgress";
            this.pnlImportProgress.Size = new System.Drawing.Size(677, 280);
            this.pnlImportProgress.TabIndex = 19;
            this.pnlImportProgress.Visible = false;
            // 
            // pgbMain
            // 
            this.pgbMain.BorderColor = System.Drawing.Color.White;
            this.pgbMain.BorderStyle = SymbianDevice.Forms.ProgressBar.BarStyle.Round;
            this.pgbMain.FillColor = System.Drawing.Color.FromArgb(((int)(((byte)(101)))), ((int)(((byte)(150)))), ((int)(((byte)(248)))));
            this.pgbMain.FillStyle = SymbianDevice.Forms.ProgressBar.FillStyleMode.Solid;
            this.pgbMain.FillSubStyle = SymbianDevice.Forms.ProgressBar.FillStyleSubMode.None;
            this.pgbMain.Location = new System.Drawing.Point(364, 113);
            this.pgbMain.Minimum = 0;
            this.pgbMain.Maximum = 100;
            this.pgbMain.Name = "pgbMain";
            this.pgbMain.Size = new System.Drawing.Size(292, 16);
            this.pgbMain.TabIndex = 1;
            // 
            // lblThirdStep
            // 
            this.lblThirdStep.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblThirdStep.ForeColor = System.Drawing.Color.Black;
            this.lblThirdStep.Location = new System.Drawing.Point(0, 54);
            this.lblThirdStep.Name = "lblThirdStep";
            this.lblThirdStep.Size = new System.Drawing.Size(366, 133);
            this.lblThirdStep.TabIndex = 19;
            this.lblThirdStep.Text = "此过程可能需要几分钟时间，请耐心等待。";
            // 
            // lblFirstStep
            // 
            this.lblFirstStep.AutoSize = true;
            this.lblFirstStep.Font = new System.Drawing.Font("Verdana", 12F);
            this.lblFirstStep.ForeColor = System.Drawing.Color.Black;
            this.lblFirstStep.Location = new System.Drawing.Point(0, 9);
            this.lblFirstStep.Name = "lblFirstStep";
            this.lblFirstStep.Size = new System.Drawing.Size(100, 20);
            this.lblFirstStep.TabIndex = 18;
            this.lblFirstStep.Text = "恢复数据";
            // 
            // lblSecondStep
            // 
            this.lblSecondStep.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblSecondStep.ForeColor = System.Drawing.Color.Black;
            this.lblSecondStep.Location = new System.Drawing.Point(0, 36);
            this.lblSecondStep.Name = "lblSecondStep";
            this.lblSecondStep.Size = new System.Drawing.Size(360, 54);
            this.lblSecondStep.TabIndex = 17;
            // 
            // ndGifPic
            // 
            this.ndGifPic.Image = null;
            this.ndGifPic.Location = new System.Drawing.Point(665, 65);
            this.ndGifPic.Name = "ndGifPic";
            this.ndGifPic.Size = new System.Drawing.Size(2, 2);
            this.ndGifPic.TabIndex = 13;
            this.ndGifPic.Animated = false;
            // 
            // lblSub
            // 
            this.lblSub.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblSub.ForeColor = System.Drawing.Color.Black;
            this.lblSub.Location = new System.Drawing.Point(364, 133);
            this.lblSub.Name = "lblSub";
            this.lblSub.Size = new System.Drawing.Size(292, 31);
            this.lblSub.TabIndex = 9;
            // 
            // pgbSub
            // 
            this.pgbSub.BorderColor = System.Drawing.Color.White;
            this.pgbSub.BorderStyle = SymbianDevice.Forms.ProgressBar.BarStyle.Round;
            this.pgbSub.FillColor = System.Drawing.Color.FromArgb(((int)(((byte)(101)))), ((int)(((byte)(150)))), ((int)(((byte)(248)))));
            this.pgbSub.FillStyle = SymbianDevice.Forms.ProgressBar.FillStyleMode.Solid;
            this.pgbSub.FillSubStyle = SymbianDevice.Forms.ProgressBar.FillStyleSubMode.None;
            this.pgbSub.Location = new System.Drawing.Point(364, 168);
            this.pgbSub.Minimum = 0;
            this.pgbSub.Maximum = 100;
            this.pgbSub.Name = "pgbSub";
            this.pgbSub.Size = new System.Drawing.Size(292, 16);
            this.pgbSub.TabIndex = 2;
            // 
            // lblMain
            // 
            this.lblMain.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblMain.ForeColor = System.Drawing.Color.Black;
            this.lblMain.Location = new System.Drawing.Point(364, 88);
            this.lblMain.Name = "lblMain";
            this.lblMain.Size = new System.Drawing.Size(292, 22);
            this.lblMain.TabIndex = 8;
            // 
            // btnCancel
            // 
            this.btnCancel.BackColor = System.Drawing.Color.Transparent;
            this.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnCancel.DownImage = null;
            this.btnCancel.Font = new System.Drawing.Font("Verdana", 9F);
            this.btnCancel.HoverImage = null;
            this.btnCancel.IsFocus = false;
            this.btnCancel.Location = new System.Drawing.Point(436, 357);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.NormalImage = null;
            this.btnCancel.Size = new System.Drawing.Size(90, 30);
            this.btnCancel.TabIndex = 0;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnNext
            // 
            this.btnNext.BackColor = System.Drawing.Color.Transparent;
            this.btnNext.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnNext.DownImage = null;
            this.btnNext.Font = new System.Drawing.Font("Verdana", 9F);
            this.btnNext.HoverImage = null;
            this.btnNext.IsFocus = false;
            this.btnNext.Location = new System.Drawing.Point(598, 357);
            this.btnNext.Name = "btnNext";
            this.btnNext.NormalImage = null;
            this.btnNext.Size = new System.Drawing.Size(90, 30);
            this.btnNext.TabIndex = 1;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // btnClose
            // 
            this.btnClose.BackColor = System.Drawing.Color.Transparent;
            this.btnClose.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnClose.DownImage = null;
            this.btnClose.Font = new System.Drawing.Font("Verdana", 9F);
            this.btnClose.HoverImage = null;
            this.btnClose.IsFocus = false;
            this.btnClose.Location = new System.Drawing.Point(538, 357);
            this.btnClose.Name = "btnClose";
            this.btnClose.NormalImage = null;
            this.btnClose.Size = new System.Drawing.Size(90, 30);
            this.btnClose.TabIndex = 20;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnMinimize
            // 
            this.btnMinimize.BackColor = System.Drawing.Color.Transparent;
            this.btnMinimize.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnMinimize.DownImage = null;
            this.btnMinimize.Font = new System.Drawing.Font("Verdana", 9F);
            this.btnMinimize.HoverImage = null;
            this.btnMinimize.IsFocus = false;
            this.btnMinimize.Location = new System.Drawing.Point(613, 9);
            this.btnMinimize.Name = "btnMinimize";
            this.btnMinimize.NormalImage = null;
            this.btnMinimize.Size = new System.Drawing.Size(13, 13);
            this.btnMinimize.TabIndex = 21;
            this.btnMinimize.Click += new System.EventHandler(this.btnMinimize_Click);
            // 
            // SymbianImportForm
            // 
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.btnMinimize);
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.btnNext);
            this.Controls.Add(this.btnCancel);
            this.FormTextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.Name = "SymbianImportForm";
            this.Size = new System.Drawing.Size(532, 349);
            this.Resize += new System.EventHandler(this.SymbianImportForm_Resize);
            this.pnlMain.ResumeLayout(false);
            this.pnlImportFinish.ResumeLayout(false);
            this.pnlImportFinish.PerformLayout();
            this.pnlWaitingConnect.ResumeLayout(false);
            this.pnlWaitingConnect.PerformLayout();
            this.pnlImportProgress.ResumeLayout(false);
            this.pnlImportProgress.PerformLayout();
            this.ResumeLayout(false);

		}

		#endregion

        private Panel pnlMain;
        private Label lblStatus;
        private Label lblMessage;
        private ndButton btnCancel;
        private ndButton btnNext;

        private Panel pnlImportProgress;
        private Label lblMain;
        private SymbianDevice.Forms.ProgressBar pgbMain;
        private Label lblSub;
        private SymbianDevice.Forms.ProgressBar pgbSub;

        private Panel pnlWaitingConnect;
        private PictureBox pbWaitingConnect;
        private PictureBox pbImportFinish;
        private Label lblImportFinish;
        private Panel pnlImportFinish;
        private ndButton btnClose;
        private ndButton btnMinimize;
        private ndAnimation ndGifPic;
        private Label lblSecondStep;
        private Label lblFirstStep;
        private Label lblThirdStep;
	}
}
