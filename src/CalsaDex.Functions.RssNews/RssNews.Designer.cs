namespace CalsaDex.Functions.RssNews
{
    partial class RssNews
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RssNews));
            this.ndLayout = new PriviZo.Windows.Controls.ndLayoutContainer();
            this.ndLeftTree = new PriviZo.Windows.Controls.ndTreeView();
            this.imgListIcons = new System.Windows.Forms.ImageList(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.lvChannel = new System.Windows.Forms.ListView();
            this.chChannelName = new System.Windows.Forms.ColumnHeader();
            this.cbLastUpdateTime = new System.Windows.Forms.ColumnHeader();
            this.cbRssAddress = new System.Windows.Forms.ColumnHeader();
            this.pnlToolbar = new PriviZo.Windows.Controls.ndPanel();
            this.btnSave = new GDIControlLib.Controls.FadeButton();
            this.btnCheckUpdate = new GDIControlLib.Controls.FadeButton();
            this.btnReSelect = new PriviZo.Windows.Controls.ndButton();
            this.btnSelectNone = new PriviZo.Windows.Controls.ndButton();
            this.btnSelectAll = new PriviZo.Windows.Controls.ndButton();
            this.roundPanel1 = new GDIControlLib.Controls.RoundPanel();
            this.btnOpenEbook = new GDIControlLib.Controls.FadeButton();
            this.btnRssPush = new GDIControlLib.Controls.FadeButton();
            this.btnSet = new GDIControlLib.Controls.FadeButton();
            this.btnLinkChannel = new GDIControlLib.Controls.FadeButton();
            this.btnRemoveChannel = new GDIControlLib.Controls.FadeButton();
            this.btnEditChannel = new GDIControlLib.Controls.FadeButton();
            this.btnAddChannel = new GDIControlLib.Controls.FadeButton();
            this.btn_exit = new GDIControlLib.Controls.FadeButton();
            this.ndLayout.Panel1.SuspendLayout();
            this.ndLayout.Panel2.SuspendLayout();
            this.panel1.SuspendLayout();
            this.pnlToolbar.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnReSelect)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelectNone)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelectAll)).BeginInit();
            this.roundPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ndLayout
            // 
            this.ndLayout.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ndLayout.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(165)))), ((int)(((byte)(165)))), ((int)(((byte)(165)))));
            this.ndLayout.Button1 = true;
            this.ndLayout.Button1Enabled = true;
            this.ndLayout.Button2 = true;
            this.ndLayout.Button2Enabled = true;
            this.ndLayout.Button3 = false;
            this.ndLayout.Button3Enabled = true;
            this.ndLayout.Button4 = true;
            this.ndLayout.Button4Enabled = true;
            this.ndLayout.InfoPanelVisible = false;
            this.ndLayout.Location = new System.Drawing.Point(10, 95);
            this.ndLayout.Name = "ndLayout";
            this.ndLayout.ndInfoTitle = "程序管理";
            this.ndLayout.ndStatusLeft = "";
            this.ndLayout.ndStatusRight = "";
            this.ndLayout.ndStatusRightIcon = null;
            this.ndLayout.ndStatusRightVisible = false;
            this.ndLayout.Padding = new System.Windows.Forms.Padding(1);
            // 
            // ndLayout.Panel1
            // 
            this.ndLayout.Panel1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(212)))), ((int)(((byte)(221)))), ((int)(((byte)(229)))));
            this.ndLayout.Panel1.Controls.Add(this.ndLeftTree);
            this.ndLayout.Panel1.Location = new System.Drawing.Point(0, 0);
            this.ndLayout.Panel1.Margin = new System.Windows.Forms.Padding(0);
            this.ndLayout.Panel1.Name = "Panel1";
            this.ndLayout.Panel1.Size = new System.Drawing.Size(200, 437);
            this.ndLayout.Panel1.TabIndex = 0;
            this.ndLayout.Panel1Width = 200;
            // 
            // ndLayout.Panel2
            // 
            this.ndLayout.Panel2.BackColor = System.Drawing.Color.White;
            this.ndLayout.Panel2.Controls.Add(this.panel1);
            this.ndLayout.Panel2.Location = new System.Drawing.Point(1, 0);
            this.ndLayout.Panel2.Margin = new System.Windows.Forms.Padding(1, 0, 0, 0);
            this.ndLayout.Panel2.Name = "Panel2";
            this.ndLayout.Panel2.Size = new System.Drawing.Size(577, 460);
            this.ndLayout.Panel2.TabIndex = 0;
            // 
            // ndLayout.Panel3
            // 
            this.ndLayout.Panel3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(226)))), ((int)(((byte)(234)))), ((int)(((byte)(241)))));
            this.ndLayout.Panel3.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.ndLayout.Panel3.Location = new System.Drawing.Point(0, 438);
            this.ndLayout.Panel3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.ndLayout.Panel3.Name = "Panel3";
            this.ndLayout.Panel3.Size = new System.Drawing.Size(200, 1);
            this.ndLayout.Panel3.TabIndex = 4;
            // 
            // ndLayout.PanelStatus
            // 
            this.ndLayout.PanelStatus.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("ndLayout.PanelStatus.BackgroundImage")));
            this.ndLayout.PanelStatus.Location = new System.Drawing.Point(1, 460);
            this.ndLayout.PanelStatus.Margin = new System.Windows.Forms.Padding(1, 0, 0, 0);
            this.ndLayout.PanelStatus.Name = "PanelStatus";
            this.ndLayout.PanelStatus.Size = new System.Drawing.Size(577, 1);
            this.ndLayout.PanelStatus.TabIndex = 6;
            this.ndLayout.Size = new System.Drawing.Size(780, 462);
            this.ndLayout.TabIndex = 85;
            this.ndLayout.Button2_Click += new PriviZo.Windows.Controls.ndLayoutContainer.Button2_ClickEventHandler(this.ndLayout_Button2_Click);
            this.ndLayout.Button1_Click += new PriviZo.Windows.Controls.ndLayoutContainer.Button1_ClickEventHandler(this.ndLayout_Button1_Click);
            this.ndLayout.Button4_Click += new PriviZo.Windows.Controls.ndLayoutContainer.Button4_ClickEventHandler(this.ndLayout_Button4_Click);
            // 
            // ndLeftTree
            // 
            this.ndLeftTree.AutoScroll = true;
            this.ndLeftTree.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(217)))), ((int)(((byte)(222)))), ((int)(((byte)(229)))));
            this.ndLeftTree.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ndLeftTree.ImageList = this.imgListIcons;
            this.ndLeftTree.Location = new System.Drawing.Point(0, 0);
            this.ndLeftTree.Name = "ndLeftTree";
            this.ndLeftTree.Size = new System.Drawing.Size(200, 437);
            this.ndLeftTree.SuspendRefreshUI = false;
            this.ndLeftTree.TabIndex = 0;
            this.ndLeftTree.SelectedIndexChanged += new PriviZo.Windows.Controls.ndTreeView.SelectedIndexChangedEventHandler(this.ndLeftTree_SelectedIndexChanged);
            // 
            // imgListIcons
            // 
            this.imgListIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgListIcons.ImageStream")));
            this.imgListIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.imgListIcons.Images.SetKeyName(0, "iphone");
            this.imgListIcons.Images.SetKeyName(1, "FolderClose");
            this.imgListIcons.Images.SetKeyName(2, "FolderOpen");
            this.imgListIcons.Images.SetKeyName(3, "files");
            this.imgListIcons.Images.SetKeyName(4, "notes16×16.png");
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.lvChannel);
            this.panel1.Controls.Add(this.pnlToolbar);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(577, 460);
            this.panel1.TabIndex = 88;
            // 
            // lvChannel
            // 
            this.lvChannel.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lvChannel.CheckBoxes = true;
            this.lvChannel.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.chChannelName,
            this.cbLastUpdateTime,
            this.cbRssAddress});
            this.lvChannel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvChannel.FullRowSelect = true;
            this.lvChannel.GridLines = true;
            this.lvChannel.HideSelection = false;
            this.lvChannel.ImeMode = System.Windows.Forms.ImeMode.Hangul;
            this.lvChannel.Location = new System.Drawing.Point(0, 0);
            this.lvChannel.MultiSelect = false;
            this.lvChannel.Name = "lvChannel";
            this.lvChannel.Size = new System.Drawing.Size(577, 405);
            this.lvChannel.TabIndex = 5;
            this.lvChannel.UseCompatibleStateImageBehavior = false;
            this.lvChannel.View = System.Windows.Forms.View.Details;
            this.lvChannel.ItemChecked += new System.Windows.Forms.ItemCheckedEventHandler(this.lvChannel_ItemChecked);
            this.lvChannel.ItemSelectionChanged += new System.Windows.Forms.ListViewItemSelectionChangedEventHandler(this.lvChannel_ItemSelectionChanged);
            // 
            // chChannelName
            // 
            this.chChannelName.Text = "#订阅频道";
            this.chChannelName.Width = 150;
            // 
            // cbLastUpdateTime
            // 
            this.cbLastUpdateTime.Text = "#上次更新时间";
            this.cbLastUpdateTime.Width = 150;
            // 
            // cbRssAddress
            // 
            this.cbRssAddress.Text = "#RSS地址";
            this.cbRssAddress.Width = 260;
            // 
            // pnlToolbar
            // 
            this.pnlToolbar.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(203)))), ((int)(((byte)(203)))), ((int)(((byte)(203)))));
            this.pnlToolbar.Controls.Add(this.btnSave);
            this.pnlToolbar.Controls.Add(this.btnCheckUpdate);
            this.pnlToolbar.Controls.Add(this.btnReSelect);
            this.pnlToolbar.Controls.Add(this.btnSelectNone);
            this.pnlToolbar.Controls.Add(this.btnSelectAll);
            this.pnlToolbar.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlToolbar.Location = new System.Drawing.Point(0, 405);
            this.pnlToolbar.Name = "pnlToolbar";
            this.pnlToolbar.ndBackgroundImage = null;
            this.pnlToolbar.ndSplit = "1,5,1,1";
            this.pnlToolbar.Size = new System.Drawing.Size(577, 55);
            this.pnlToolbar.SizeMode = PriviZo.Windows.Controls.ndPanel.ndSizeMode.Stretch;
            this.pnlToolbar.TabIndex = 87;
            // 
            // btnSave
            // 
            this.btnSave.Location = new System.Drawing.Point(482, 17);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(89, 25);
            this.btnSave.TabIndex = 90;
            this.btnSave.Text = "#订阅频道";
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // btnCheckUpdate
            // 
            this.btnCheckUpdate.Location = new System.Drawing.Point(387, 17);
            this.btnCheckUpdate.Name = "btnCheckUpdate";
            this.btnCheckUpdate.Size = new System.Drawing.Size(89, 25);
            this.btnCheckUpdate.TabIndex = 89;
            this.btnCheckUpdate.Text = "#更新设置";
            this.btnCheckUpdate.UseVisualStyleBackColor = true;
            this.btnCheckUpdate.Click += new System.EventHandler(this.btnCheckUpdate_Click);
            // 
            // btnReSelect
            // 
            this.btnReSelect.BackColor = System.Drawing.Color.Transparent;
            this.btnReSelect.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btnReSelect.Location = new System.Drawing.Point(168, 14);
            this.btnReSelect.Name = "btnReSelect";
            this.btnReSelect.ndAutoSize = false;
            this.btnReSelect.ndIconHoldPlace = true;
            this.btnReSelect.ndIconImage = global::CalsaDex.Functions.RssNews.Properties.Resources.SelectInv;
            this.btnReSelect.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnReSelect.ndIconMore = false;
            this.btnReSelect.ndImageMouseDown = ((System.Drawing.Image)(resources.GetObject("btnReSelect.ndImageMouseDown")));
            this.btnReSelect.ndImageMouseHover = ((System.Drawing.Image)(resources.GetObject("btnReSelect.ndImageMouseHover")));
            this.btnReSelect.ndImageMouseLeave = null;
            this.btnReSelect.ndShowToolTipOnButton = false;
            this.btnReSelect.ndSplit = "19,15,19,15";
            this.btnReSelect.ndText = "#反选";
            this.btnReSelect.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnReSelect.ndTextColor = System.Drawing.Color.Black;
            this.btnReSelect.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btnReSelect.ndToolTip = "";
            this.btnReSelect.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btnReSelect.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btnReSelect.Size = new System.Drawing.Size(68, 26);
            this.btnReSelect.TabIndex = 88;
            this.btnReSelect.TabStop = false;
            this.btnReSelect.Click += new System.EventHandler(this.btnReSelect_Click);
            // 
            // btnSelectNone
            // 
            this.btnSelectNone.BackColor = System.Drawing.Color.Transparent;
            this.btnSelectNone.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btnSelectNone.Location = new System.Drawing.Point(92, 14);
            this.btnSelectNone.Name = "btnSelectNone";
            this.btnSelectNone.ndAutoSize = false;
            this.btnSelectNone.ndIconHoldPlace = true;
            this.btnSelectNone.ndIconImage = global::CalsaDex.Functions.RssNews.Properties.Resources.SelectNone;
            this.btnSelectNone.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelectNone.ndIconMore = false;
            this.btnSelectNone.ndImageMouseDown = ((System.Drawing.Image)(resources.GetObject("btnSelectNone.ndImageMouseDown")));
            this.btnSelectNone.ndImageMouseHover = ((System.Drawing.Image)(resources.GetObject("btnSelectNone.ndImageMouseHover")));
            this.btnSelectNone.ndImageMouseLeave = null;
            this.btnSelectNone.ndShowToolTipOnButton = false;
            this.btnSelectNone.ndSplit = "19,15,19,15";
            this.btnSelectNone.ndText = "#不选";
            this.btnSelectNone.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelectNone.ndTextColor = System.Drawing.Color.Black;
            this.btnSelectNone.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btnSelectNone.ndToolTip = "";
            this.btnSelectNone.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btnSelectNone.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btnSelectNone.Size = new System.Drawing.Size(68, 26);
            this.btnSelectNone.TabIndex = 87;
            this.btnSelectNone.TabStop = false;
            this.btnSelectNone.Click += new System.EventHandler(this.btnSelectNone_Click);
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.BackColor = System.Drawing.Color.Transparent;
            this.btnSelectAll.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btnSelectAll.Location = new System.Drawing.Point(16, 14);
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.ndAutoSize = false;
            this.btnSelectAll.ndIconHoldPlace = true;
            this.btnSelectAll.ndIconImage = ((System.Drawing.Image)(resources.GetObject("btnSelectAll.ndIconImage")));
            this.btnSelectAll.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelectAll.ndIconMore = false;
            this.btnSelectAll.ndImageMouseDown = global::CalsaDex.Functions.RssNews.Properties.Resources.Item_Selected;
            this.btnSelectAll.ndImageMouseHover = global::CalsaDex.Functions.RssNews.Properties.Resources.Item_Selected;
            this.btnSelectAll.ndImageMouseLeave = null;
            this.btnSelectAll.ndShowToolTipOnButton = false;
            this.btnSelectAll.ndSplit = "19,15,19,15";
            this.btnSelectAll.ndText = "#全选";
            this.btnSelectAll.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelectAll.ndTextColor = System.Drawing.Color.Black;
            this.btnSelectAll.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btnSelectAll.ndToolTip = "";
            this.btnSelectAll.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btnSelectAll.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btnSelectAll.Size = new System.Drawing.Size(68, 26);
            this.btnSelectAll.TabIndex = 85;
            this.btnSelectAll.TabStop = false;
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // roundPanel1
            // 
            this.roundPanel1.Controls.Add(this.btnOpenEbook);
            this.roundPanel1.Controls.Add(this.btnRssPush);
            this.roundPanel1.Controls.Add(this.btnSet);
            this.roundPanel1.Controls.Add(this.btnLinkChannel);
            this.roundPanel1.Controls.Add(this.btnRemoveChannel);
            this.roundPanel1.Controls.Add(this.btnEditChannel);
            this.roundPanel1.Controls.Add(this.btnAddChannel);
            this.roundPanel1.Location = new System.Drawing.Point(10, 53);
            this.roundPanel1.Name = "roundPanel1";
            this.roundPanel1.Size = new System.Drawing.Size(780, 43);
            this.roundPanel1.TabIndex = 0;
            // 
            // btnOpenEbook
            // 
            this.btnOpenEbook.Location = new System.Drawing.Point(693, 11);
            this.btnOpenEbook.Name = "btnOpenEbook";
            this.btnOpenEbook.Size = new System.Drawing.Size(79, 23);
            this.btnOpenEbook.TabIndex = 6;
            this.btnOpenEbook.Text = "#打开电子书";
            this.btnOpenEbook.UseVisualStyleBackColor = true;
            this.btnOpenEbook.Visible = false;
            this.btnOpenEbook.Click += new System.EventHandler(this.btnOpenEbook_Click);
            // 
            // btnRssPush
            // 
            this.btnRssPush.Location = new System.Drawing.Point(608, 11);
            this.btnRssPush.Name = "btnRssPush";
            this.btnRssPush.Size = new System.Drawing.Size(79, 23);
            this.btnRssPush.TabIndex = 5;
            this.btnRssPush.Text = "#网站推荐";
            this.btnRssPush.UseVisualStyleBackColor = true;
            this.btnRssPush.Click += new System.EventHandler(this.btnRssPush_Click);
            // 
            // btnSet
            // 
            this.btnSet.Location = new System.Drawing.Point(521, 11);
            this.btnSet.Name = "btnSet";
            this.btnSet.Size = new System.Drawing.Size(79, 23);
            this.btnSet.TabIndex = 4;
            this.btnSet.Text = "#设置";
            this.btnSet.UseVisualStyleBackColor = true;
            this.btnSet.Click += new System.EventHandler(this.btnSet_Click);
            // 
            // btnLinkChannel
            // 
            this.btnLinkChannel.Location = new System.Drawing.Point(279, 11);
            this.btnLinkChannel.Name = "btnLinkChannel";
            this.btnLinkChannel.Size = new System.Drawing.Size(79, 23);
            this.btnLinkChannel.TabIndex = 3;
            this.btnLinkChannel.Text = "#查看栏目";
            this.btnLinkChannel.UseVisualStyleBackColor = true;
            this.btnLinkChannel.Click += new System.EventHandler(this.btnLinkChannel_Click);
            // 
            // btnRemoveChannel
            // 
            this.btnRemoveChannel.Location = new System.Drawing.Point(190, 11);
            this.btnRemoveChannel.Name = "btnRemoveChannel";
            this.btnRemoveChannel.Size = new System.Drawing.Size(79, 23);
            this.btnRemoveChannel.TabIndex = 2;
            this.btnRemoveChannel.Text = "#移除频道";
            this.btnRemoveChannel.UseVisualStyleBackColor = true;
            this.btnRemoveChannel.Click += new System.EventHandler(this.btnRemoveChannel_Click);
            // 
            // btnEditChannel
            // 
            this.btnEditChannel.Location = new System.Drawing.Point(101, 11);
            this.btnEditChannel.Name = "btnEditChannel";
            this.btnEditChannel.Size = new System.Drawing.Size(79, 23);
            this.btnEditChannel.TabIndex = 1;
            this.btnEditChannel.Text = "#编辑频道";
            this.btnEditChannel.UseVisualStyleBackColor = true;
            this.btnEditChannel.Click += new System.EventHandler(this.btnEditChannel_Click);
            // 
            // btnAddChannel
            // 
            this.btnAddChannel.Location = new System.Drawing.Point(13, 11);
            this.btnAddChannel.Name = "btnAddChannel";
            this.btnAddChannel.Size = new System.Drawing.Size(79, 23);
            this.btnAddChannel.TabIndex = 0;
            this.btnAddChannel.Text = "#添加频道";
            this.btnAddChannel.UseVisualStyleBackColor = true;
            this.btnAddChannel.Click += new System.EventHandler(this.btnAddChannel_Click);
            // 
            // btn_exit
            // 
            this.btn_exit.Location = new System.Drawing.Point(708, 563);
            this.btn_exit.Name = "btn_exit";
            this.btn_exit.Size = new System.Drawing.Size(75, 23);
            this.btn_exit.TabIndex = 86;
            this.btn_exit.Text = "#关闭";
            this.btn_exit.UseVisualStyleBackColor = true;
            this.btn_exit.Click += new System.EventHandler(this.btn_exit_Click);
            // 
            // RssNews
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackgroundImage = null;
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.BackgroundSpliter = new System.Windows.Forms.Padding(10, 52, 10, 43);
            this.ClientSize = new System.Drawing.Size(800, 600);
            this.Controls.Add(this.btn_exit);
            this.Controls.Add(this.roundPanel1);
            this.Controls.Add(this.ndLayout);
            this.FormControlBox.CloseBoxSize = new System.Drawing.Size(36, 20);
            this.FormControlBox.MinimizeBoxSize = new System.Drawing.Size(35, 20);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(160, 115);
            this.Name = "RssNews";
            this.ndSplit = "140,60,20,55";
            this.Text = "#新闻订阅";
            this.ndLayout.Panel1.ResumeLayout(false);
            this.ndLayout.Panel2.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.pnlToolbar.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnReSelect)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelectNone)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelectAll)).EndInit();
            this.roundPanel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        internal PriviZo.Windows.Controls.ndLayoutContainer ndLayout;
        private System.Windows.Forms.ListView lvChannel;
        private System.Windows.Forms.ColumnHeader chChannelName;
        private PriviZo.Windows.Controls.ndTreeView ndLeftTree;
        internal PriviZo.Windows.Controls.ndPanel pnlToolbar;
        internal PriviZo.Windows.Controls.ndButton btnReSelect;
        internal PriviZo.Windows.Controls.ndButton btnSelectNone;
        internal PriviZo.Windows.Controls.ndButton btnSelectAll;
        private System.Windows.Forms.ColumnHeader cbRssAddress;
        internal System.Windows.Forms.ImageList imgListIcons;
        private System.Windows.Forms.ColumnHeader cbLastUpdateTime;
        private System.Windows.Forms.Panel panel1;
        private GDIControlLib.Controls.RoundPanel roundPanel1;
        private GDIControlLib.Controls.FadeButton btnOpenEbook;
        private GDIControlLib.Controls.FadeButton btnRssPush;
        private GDIControlLib.Controls.FadeButton btnSet;
        private GDIControlLib.Controls.FadeButton btnLinkChannel;
        private GDIControlLib.Controls.FadeButton btnRemoveChannel;
        private GDIControlLib.Controls.FadeButton btnEditChannel;
        private GDIControlLib.Controls.FadeButton btnAddChannel;
        private GDIControlLib.Controls.FadeButton btnCheckUpdate;
        private GDIControlLib.Controls.FadeButton btnSave;
        private GDIControlLib.Controls.FadeButton btn_exit;
    }
}
