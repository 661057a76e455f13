namespace CalsaDex.Functions.RssNews
{
    partial class RssSetting
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RssSetting));
            this.roundPanel1 = new GDIControlLib.Controls.RoundPanel();
            this.rbUpdateByUser = new System.Windows.Forms.RadioButton();
            this.rbUpdateAlrm = new System.Windows.Forms.RadioButton();
            this.rbAutoUpdate = new System.Windows.Forms.RadioButton();
            this.lblMiniute = new PriviZo.Windows.Controls.ndLabel();
            this.numudMinitue = new System.Windows.Forms.NumericUpDown();
            this.lblUpdateMode = new PriviZo.Windows.Controls.ndLabel();
            this.numuDeleteDay = new System.Windows.Forms.NumericUpDown();
            this.lblDeleteNews = new PriviZo.Windows.Controls.ndLabel();
            this.lblDeleteUnBooked = new PriviZo.Windows.Controls.ndLabel();
            this.lblFirstUpdate = new PriviZo.Windows.Controls.ndLabel();
            this.lblLoadImage = new PriviZo.Windows.Controls.ndLabel();
            this.cbDeleteNews = new PriviZo.Windows.Controls.ndCheckBox();
            this.cbDeleteUnBooked = new PriviZo.Windows.Controls.ndCheckBox();
            this.cbFirstUpdate = new PriviZo.Windows.Controls.ndCheckBox();
            this.cbLoadImage = new PriviZo.Windows.Controls.ndCheckBox();
            this.btnOK = new GDIControlLib.Controls.FadeButton();
            this.btn_exit = new GDIControlLib.Controls.FadeButton();
            this.roundPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numudMinitue)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numuDeleteDay)).BeginInit();
            this.SuspendLayout();
            // 
            // roundPanel1
            // 
            this.roundPanel1.Controls.Add(this.rbUpdateByUser);
            this.roundPanel1.Controls.Add(this.rbUpdateAlrm);
            this.roundPanel1.Controls.Add(this.rbAutoUpdate);
            this.roundPanel1.Controls.Add(this.lblMiniute);
            this.roundPanel1.Controls.Add(this.numudMinitue);
            this.roundPanel1.Controls.Add(this.lblUpdateMode);
            this.roundPanel1.Controls.Add(this.numuDeleteDay);
            this.roundPanel1.Controls.Add(this.lblDeleteNews);
            this.roundPanel1.Controls.Add(this.lblDeleteUnBooked);
            this.roundPanel1.Controls.Add(this.lblFirstUpdate);
            this.roundPanel1.Controls.Add(this.lblLoadImage);
            this.roundPanel1.Controls.Add(this.cbDeleteNews);
            this.roundPanel1.Controls.Add(this.cbDeleteUnBooked);
            this.roundPanel1.Controls.Add(this.cbFirstUpdate);
            this.roundPanel1.Controls.Add(this.cbLoadImage);
            this.roundPanel1.Location = new System.Drawing.Point(12, 53);
            this.roundPanel1.Name = "roundPanel1";
            this.roundPanel1.Radius = 8;
            this.roundPanel1.Size = new System.Drawing.Size(527, 354);
            this.roundPanel1.TabIndex = 85;
            // 
            // rbUpdateByUser
            // 
            this.rbUpdateByUser.AutoSize = true;
            this.rbUpdateByUser.BackColor = System.Drawing.Color.Transparent;
            this.rbUpdateByUser.Checked = true;
            this.rbUpdateByUser.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.rbUpdateByUser.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.rbUpdateByUser.Location = new System.Drawing.Point(212, 28);
            this.rbUpdateByUser.Name = "rbUpdateByUser";
            this.rbUpdateByUser.Size = new System.Drawing.Size(77, 16);
            this.rbUpdateByUser.TabIndex = 117;
            this.rbUpdateByUser.TabStop = true;
            this.rbUpdateByUser.Text = "#手动更新";
            this.rbUpdateByUser.UseVisualStyleBackColor = false;
            this.rbUpdateByUser.CheckedChanged += new System.EventHandler(this.rbUpdateByUser_CheckedChanged);
            // 
            // rbUpdateAlrm
            // 
            this.rbUpdateAlrm.AutoSize = true;
            this.rbUpdateAlrm.BackColor = System.Drawing.Color.Transparent;
            this.rbUpdateAlrm.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.rbUpdateAlrm.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.rbUpdateAlrm.Location = new System.Drawing.Point(212, 57);
            this.rbUpdateAlrm.Name = "rbUpdateAlrm";
            this.rbUpdateAlrm.Size = new System.Drawing.Size(125, 16);
            this.rbUpdateAlrm.TabIndex = 116;
            this.rbUpdateAlrm.Text = "#自动更新提示同步";
            this.rbUpdateAlrm.UseVisualStyleBackColor = false;
            this.rbUpdateAlrm.CheckedChanged += new System.EventHandler(this.rbUpdateByUser_CheckedChanged);
            // 
            // rbAutoUpdate
            // 
            this.rbAutoUpdate.AutoSize = true;
            this.rbAutoUpdate.BackColor = System.Drawing.Color.Transparent;
            this.rbAutoUpdate.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.rbAutoUpdate.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.rbAutoUpdate.Location = new System.Drawing.Point(212, 86);
            this.rbAutoUpdate.Name = "rbAutoUpdate";
            this.rbAutoUpdate.Size = new System.Drawing.Size(137, 16);
            this.rbAutoUpdate.TabIndex = 115;
            this.rbAutoUpdate.Text = "#自动更新不提示同步";
            this.rbAutoUpdate.UseVisualStyleBackColor = false;
            this.rbAutoUpdate.CheckedChanged += new System.EventHandler(this.rbUpdateByUser_CheckedChanged);
            // 
            // lblMiniute
            // 
            this.lblMiniute.BackColor = System.Drawing.Color.Transparent;
            this.lblMiniute.Enabled = false;
            this.lblMiniute.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblMiniute.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.lblMiniute.Location = new System.Drawing.Point(292, 118);
            this.lblMiniute.Name = "lblMiniute";
            this.lblMiniute.ndAutoSize = true;
            this.lblMiniute.ndHideImage = false;
            this.lblMiniute.ndIconImage = null;
            this.lblMiniute.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblMiniute.ndShadow = false;
            this.lblMiniute.Size = new System.Drawing.Size(86, 17);
            this.lblMiniute.TabIndex = 114;
            this.lblMiniute.Text = "#分钟更新一次";
            // 
            // numudMinitue
            // 
            this.numudMinitue.BackColor = System.Drawing.Color.White;
            this.numudMinitue.DecimalPlaces = 1;
            this.numudMinitue.Enabled = false;
            this.numudMinitue.Font = new System.Drawing.Font("宋体", 9.5F);
            this.numudMinitue.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.numudMinitue.Location = new System.Drawing.Point(215, 117);
            this.numudMinitue.Maximum = new decimal(new int[] {
            1440,
            0,
            0,
            0});
            this.numudMinitue.Minimum = new decimal(new int[] {
            5,
            0,
            0,
            65536});
            this.numudMinitue.Name = "numudMinitue";
            this.numudMinitue.Size = new System.Drawing.Size(71, 22);
            this.numudMinitue.TabIndex = 113;
            this.numudMinitue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.numudMinitue.Value = new decimal(new int[] {
            5,
            0,
            0,
            65536});
            // 
            // lblUpdateMode
            // 
            this.lblUpdateMode.BackColor = System.Drawing.Color.Transparent;
            this.lblUpdateMode.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblUpdateMode.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.lblUpdateMode.Location = new System.Drawing.Point(43, 28);
            this.lblUpdateMode.Name = "lblUpdateMode";
            this.lblUpdateMode.ndAutoSize = true;
            this.lblUpdateMode.ndHideImage = false;
            this.lblUpdateMode.ndIconImage = null;
            this.lblUpdateMode.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblUpdateMode.ndShadow = false;
            this.lblUpdateMode.Size = new System.Drawing.Size(62, 17);
            this.lblUpdateMode.TabIndex = 112;
            this.lblUpdateMode.Text = "#更新模式";
            // 
            // numuDeleteDay
            // 
            this.numuDeleteDay.BackColor = System.Drawing.Color.White;
            this.numuDeleteDay.Enabled = false;
            this.numuDeleteDay.Font = new System.Drawing.Font("宋体", 9.5F);
            this.numuDeleteDay.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.numuDeleteDay.Location = new System.Drawing.Point(212, 301);
            this.numuDeleteDay.Maximum = new decimal(new int[] {
            30,
            0,
            0,
            0});
            this.numuDeleteDay.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numuDeleteDay.Name = "numuDeleteDay";
            this.numuDeleteDay.Size = new System.Drawing.Size(60, 22);
            this.numuDeleteDay.TabIndex = 111;
            this.numuDeleteDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.numuDeleteDay.Value = new decimal(new int[] {
            5,
            0,
            0,
            0});
            // 
            // lblDeleteNews
            // 
            this.lblDeleteNews.BackColor = System.Drawing.Color.Transparent;
            this.lblDeleteNews.Enabled = false;
            this.lblDeleteNews.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblDeleteNews.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.lblDeleteNews.Location = new System.Drawing.Point(284, 304);
            this.lblDeleteNews.Name = "lblDeleteNews";
            this.lblDeleteNews.ndAutoSize = true;
            this.lblDeleteNews.ndHideImage = false;
            this.lblDeleteNews.ndIconImage = null;
            this.lblDeleteNews.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblDeleteNews.ndShadow = false;
            this.lblDeleteNews.Size = new System.Drawing.Size(111, 17);
            this.lblDeleteNews.TabIndex = 110;
            this.lblDeleteNews.Text = "#天前新闻自动删除";
            // 
            // lblDeleteUnBooked
            // 
            this.lblDeleteUnBooked.BackColor = System.Drawing.Color.Transparent;
            this.lblDeleteUnBooked.Enabled = false;
            this.lblDeleteUnBooked.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblDeleteUnBooked.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.lblDeleteUnBooked.Location = new System.Drawing.Point(212, 260);
            this.lblDeleteUnBooked.Name = "lblDeleteUnBooked";
            this.lblDeleteUnBooked.ndAutoSize = true;
            this.lblDeleteUnBooked.ndHideImage = false;
            this.lblDeleteUnBooked.ndIconImage = null;
            this.lblDeleteUnBooked.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblDeleteUnBooked.ndShadow = false;
            this.lblDeleteUnBooked.Size = new System.Drawing.Size(272, 17);
            this.lblDeleteUnBooked.TabIndex = 109;
            this.lblDeleteUnBooked.Text = "#同步时，删除iPhone上本次更新未订阅的栏目。";
            // 
            // lblFirstUpdate
            // 
            this.lblFirstUpdate.BackColor = System.Drawing.Color.Transparent;
            this.lblFirstUpdate.Enabled = false;
            this.lblFirstUpdate.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblFirstUpdate.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.lblFirstUpdate.Location = new System.Drawing.Point(212, 217);
            this.lblFirstUpdate.Name = "lblFirstUpdate";
            this.lblFirstUpdate.ndAutoSize = true;
            this.lblFirstUpdate.ndHideImage = false;
            this.lblFirstUpdate.ndIconImage = null;
            this.lblFirstUpdate.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblFirstUpdate.ndShadow = false;
            this.lblFirstUpdate.Size = new System.Drawing.Size(160, 17);
            this.lblFirstUpdate.TabIndex = 108;
            this.lblFirstUpdate.Text = "#iPhone连接后立即更新一次";
            // 
            // lblLoadImage
            // 
            this.lblLoadImage.BackColor = System.Drawing.Color.Transparent;
            this.lblLoadImage.Enabled = false;
            this.lblLoadImage.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblLoadImage.ForeColor = System.Drawing.Color.FromArgb(51, 71, 124);
            this.lblLoadImage.Location = new System.Drawing.Point(212, 175);
            this.lblLoadImage.Name = "lblLoadImage";
            this.lblLoadImage.ndAutoSize = true;
            this.lblLoadImage.ndHideImage = false;
            this.lblLoadImage.ndIconImage = null;
            this.lblLoadImage.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblLoadImage.ndShadow = false;
            this.lblLoadImage.Size = new System.Drawing.Size(86, 17);
            this.lblLoadImage.TabIndex = 107;
            this.lblLoadImage.Text = "#下载新闻图片";
            // 
            // cbDeleteNews
            // 
            this.cbDeleteNews.Appearance = System.Windows.Forms.Appearance.Button;
            this.cbDeleteNews.AutoSize = true;
            this.cbDeleteNews.Cursor = System.Windows.Forms.Cursors.Hand;
            this.cbDeleteNews.Location = new System.Drawing.Point(42, 299);
            this.cbDeleteNews.Name = "cbDeleteNews";
            this.cbDeleteNews.ndCheckedImage = ((System.Drawing.Image)(resources.GetObject("cbDeleteNews.ndCheckedImage")));
            this.cbDeleteNews.ndSplit = "0,0,0,0";
            this.cbDeleteNews.ndUnCheckImage = ((System.Drawing.Image)(resources.GetObject("cbDeleteNews.ndUnCheckImage")));
            this.cbDeleteNews.Size = new System.Drawing.Size(94, 27);
            this.cbDeleteNews.TabIndex = 106;
            this.cbDeleteNews.Text = "ndCheckBox4";
            this.cbDeleteNews.UseVisualStyleBackColor = true;
            this.cbDeleteNews.CheckedChanged += new System.EventHandler(this.cbDeleteNews_CheckedChanged);
            // 
            // cbDeleteUnBooked
            // 
            this.cbDeleteUnBooked.Appearance = System.Windows.Forms.Appearance.Button;
            this.cbDeleteUnBooked.AutoSize = true;
            this.cbDeleteUnBooked.Cursor = System.Windows.Forms.Cursors.Hand;
            this.cbDeleteUnBooked.Location = new System.Drawing.Point(42, 256);
            this.cbDeleteUnBooked.Name = "cbDeleteUnBooked";
            this.cbDeleteUnBooked.ndCheckedImage = ((System.Drawing.Image)(resources.GetObject("cbDeleteUnBooked.ndCheckedImage")));
            this.cbDeleteUnBooked.ndSplit = "0,0,0,0";
            this.cbDeleteUnBooked.ndUnCheckImage = ((System.Drawing.Image)(resources.GetObject("cbDeleteUnBooked.ndUnCheckImage")));
            this.cbDeleteUnBooked.Size = new System.Drawing.Size(94, 27);
            this.cbDeleteUnBooked.TabIndex = 105;
            this.cbDeleteUnBooked.Text = "ndCheckBox3";
            this.cbDeleteUnBooked.UseVisualStyleBackColor = true;
            this.cbDeleteUnBooked.CheckedChanged += new System.EventHandler(this.cbDeleteUnBooked_CheckedChanged);
            // 
            // cbFirstUpdate
            // 
            this.cbFirstUpdate.Appearance = System.Windows.Forms.Appearance.Button;
            this.cbFirstUpdate.AutoSize = true;
            this.cbFirstUpdate.Cursor = System.Windows.Forms.Cursors.Hand;
            this.cbFirstUpdate.Location = new System.Drawing.Point(42, 213);
            this.cbFirstUpdate.Name = "cbFirstUpdate";
            this.cbFirstUpdate.ndCheckedImage = ((System.Drawing.Image)(resources.GetObject("cbFirstUpdate.ndCheckedImage")));
            this.cbFirstUpdate.ndSplit = "0,0,0,0";
            this.cbFirstUpdate.ndUnCheckImage = ((System.Drawing.Image)(resources.GetObject("cbFirstUpdate.ndUnCheckImage")));
            this.cbFirstUpdate.Size = new System.Drawing.Size(94, 27);
            this.cbFirstUpdate.TabIndex = 104;
            this.cbFirstUpdate.Text = "ndCheckBox2";
            this.cbFirstUpdate.UseVisualStyleBackColor = true;
            this.cbFirstUpdate.CheckedChanged += new System.EventHandler(this.cbFirstUpdate_CheckedChanged);
            // 
            // cbLoadImage
            // 
            this.cbLoadImage.Appearance = System.Windows.Forms.Appearance.Button;
            this.cbLoadImage.AutoSize = true;
            this.cbLoadImage.Cursor = System.Windows.Forms.Cursors.Hand;
            this.cbLoadImage.Location = new System.Drawing.Point(42, 170);
            this.cbLoadImage.Name = "cbLoadImage";
            this.cbLoadImage.ndCheckedImage = ((System.Drawing.Image)(resources.GetObject("cbLoadImage.ndCheckedImage")));
            this.cbLoadImage.ndSplit = "0,0,0,0";
            this.cbLoadImage.ndUnCheckImage = ((System.Drawing.Image)(resources.GetObject("cbLoadImage.ndUnCheckImage")));
            this.cbLoadImage.Size = new System.Drawing.Size(94, 27);
            this.cbLoadImage.TabIndex = 103;
            this.cbLoadImage.Text = "ndCheckBox1";
            this.cbLoadImage.UseVisualStyleBackColor = true;
            this.cbLoadImage.CheckedChanged += new System.EventHandler(this.cbLoadImage_CheckedChanged);
            // 
            // btnOK
            // 
            this.btnOK.Location = new System.Drawing.Point(374, 413);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 23);
            this.btnOK.TabIndex = 86;
            this.btnOK.Text = "#确定";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btn_exit
            // 
            this.btn_exit.Location = new System.Drawing.Point(464, 413);
            this.btn_exit.Name = "btn_exit";
            this.btn_exit.Size = new System.Drawing.Size(75, 23);
            this.btn_exit.TabIndex = 87;
            this.btn_exit.Text = "#关闭";
            this.btn_exit.UseVisualStyleBackColor = true;
            this.btn_exit.Click += new System.EventHandler(this.btn_exit_Click);
            // 
            // RssSetting
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.BackgroundSpliter = new System.Windows.Forms.Padding(10, 52, 10, 43);
            this.ClientSize = new System.Drawing.Size(550, 450);
            this.Controls.Add(this.btn_exit);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.roundPanel1);
            this.FormControlBox.CloseBoxSize = new System.Drawing.Size(36, 20);
            this.FormControlBox.MinimizeBoxSize = new System.Drawing.Size(35, 20);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(160, 115);
            this.Name = "RssSetting";
            this.ndSplit = "140,60,20,55";
            this.Text = "#更新设置";
            this.roundPanel1.ResumeLayout(false);
            this.roundPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numudMinitue)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numuDeleteDay)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private GDIControlLib.Controls.RoundPanel roundPanel1;
        private System.Windows.Forms.RadioButton rbUpdateByUser;
        private System.Windows.Forms.RadioButton rbUpdateAlrm;
        private System.Windows.Forms.RadioButton rbAutoUpdate;
        private PriviZo.Windows.Controls.ndLabel lblMiniute;
        private System.Windows.Forms.NumericUpDown numudMinitue;
        private PriviZo.Windows.Controls.ndLabel lblUpdateMode;
        private System.Windows.Forms.NumericUpDown numuDeleteDay;
        private PriviZo.Windows.Controls.ndLabel lblDeleteNews;
        private PriviZo.Windows.Controls.ndLabel lblDeleteUnBooked;
        private PriviZo.Windows.Controls.ndLabel lblFirstUpdate;
        private PriviZo.Windows.Controls.ndLabel lblLoadImage;
        private PriviZo.Windows.Controls.ndCheckBox cbDeleteNews;
        private PriviZo.Windows.Controls.ndCheckBox cbDeleteUnBooked;
        private PriviZo.Windows.Controls.ndCheckBox cbFirstUpdate;
        private PriviZo.Windows.Controls.ndCheckBox cbLoadImage;
        private GDIControlLib.Controls.FadeButton btnOK;
        private GDIControlLib.Controls.FadeButton btn_exit;
    }
}
