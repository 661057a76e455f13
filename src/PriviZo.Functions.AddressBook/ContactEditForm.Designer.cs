using System;
using System.Windows.Forms;
using GDIControlLib.Controls;
using System.Drawing;

namespace PriviZo.Functions.AddressBook
{
    partial class ContactEditForm
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Label lblLastName;
        private Label lblCompany;
        private Label lblFirstName;
        private Label lblMobile;
        private Label lblFamilyTel;
        private Label lblWorkTel;
        private Label lblMainTel;
        private Label lblRem;
        private TableLayoutPanel tableLayoutPanel1;
        private Panel panel1;
        private Panel panel2;
        private Panel panel3;
        private Panel panel4;
        private Label lblRing;
        private ComboBox ddlRing;
        private FadeButton ndBtnFavorite;
        private PictureBox ndPbox_Photo;
        private FadeButton btn_addImage;
        private FadeButton nd_btn_Edit;
        private TextBox txtFirstName;
        private TextBox txtLastName;
        private TextBox txtCompany;
        private TextBox txtRemark;
        private ContactItem itemMainTel;
        private ContactItem itemMobile;
        private ContactItem itemHomeTel;
        private ContactItem itemWorkTel;
        
        #region 组件设计器生成的代码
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ContactEditForm));
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.lblCompany = new System.Windows.Forms.Label();
			this.lblLastName = new System.Windows.Forms.Label();
			this.lblFirstName = new System.Windows.Forms.Label();
			this.panel1 = new System.Windows.Forms.Panel();
			this.panel2 = new System.Windows.Forms.Panel();
			this.panel3 = new System.Windows.Forms.Panel();
			this.panel4 = new System.Windows.Forms.Panel();
			this.lblMobile = new System.Windows.Forms.Label();
			this.lblFamilyTel = new System.Windows.Forms.Label();
			this.lblWorkTel = new System.Windows.Forms.Label();
			this.lblMainTel = new System.Windows.Forms.Label();
			this.lblRem = new System.Windows.Forms.Label();
			this.lblRing = new System.Windows.Forms.Label();
			this.ddlRing = new System.Windows.Forms.ComboBox();
			this.ndBtnFavorite = new GDIControlLib.Controls.FadeButton();
			this.ndPbox_Photo = new System.Windows.Forms.PictureBox();
			this.btn_addImage = new GDIControlLib.Controls.FadeButton();
			this.nd_btn_Edit = new GDIControlLib.Controls.FadeButton();
			this.txtFirstName = new System.Windows.Forms.TextBox();
			this.txtLastName = new System.Windows.Forms.TextBox();
			this.txtCompany = new System.Windows.Forms.TextBox();
			this.txtRemark = new System.Windows.Forms.TextBox();
			this.itemMainTel = new PriviZo.Functions.AddressBook.ContactItem();
			this.itemMobile = new PriviZo.Functions.AddressBook.ContactItem();
			this.itemHomeTel = new PriviZo.Functions.AddressBook.ContactItem();
			this.itemWorkTel = new PriviZo.Functions.AddressBook.ContactItem();
			this.tableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.tableLayoutPanel1.BackColor = System.Drawing.Color.Transparent;
			this.tableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset;
			this.tableLayoutPanel1.ColumnCount = 2;
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.tableLayoutPanel1.Controls.Add(this.lblCompany, 0, 3);
			this.tableLayoutPanel1.Controls.Add(this.lblLastName, 0, 2);
			this.tableLayoutPanel1.Controls.Add(this.lblFirstName, 0, 1);
			this.tableLayoutPanel1.Controls.Add(this.panel1, 0, 0);
			this.tableLayoutPanel1.Controls.Add(this.panel2, 1, 0);
			this.tableLayoutPanel1.Controls.Add(this.panel3, 0, 4);
			this.tableLayoutPanel1.Controls.Add(this.panel4, 1, 4);
			this.tableLayoutPanel1.Controls.Add(this.txtFirstName, 1, 1);
			this.tableLayoutPanel1.Controls.Add(this.txtLastName, 1, 2);
			this.tableLayoutPanel1.Controls.Add(this.txtCompany, 1, 3);
			this.tableLayoutPanel1.Controls.Add(this.lblRem, 0, 5);
			this.tableLayoutPanel1.Controls.Add(this.txtRemark, 1, 5);
			this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 6;
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 56F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 96F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24F));
			this.tableLayoutPanel1.Size = new System.Drawing.Size(360, 269);
			// 
			// lblCompany
			// 
			this.lblCompany.BackColor = System.Drawing.Color.Transparent;
			this.lblCompany.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblCompany.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblCompany.Location = new System.Drawing.Point(146, 2);
			this.lblCompany.Name = "lblCompany";
			this.lblCompany.Size = new System.Drawing.Size(212, 22);
			this.lblCompany.Text = "社区";
			this.lblCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// lblLastName
			// 
			this.lblLastName.BackColor = System.Drawing.Color.Transparent;
			this.lblLastName.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblLastName.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblLastName.Location = new System.Drawing.Point(2, 26);
			this.lblLastName.Name = "lblLastName";
			this.lblLastName.Size = new System.Drawing.Size(140, 113);
			this.lblLastName.Text = "姓氏";
			this.lblLastName.TextAlign = System.Drawing.ContentAlignment.TopLeft;
			// 
			// lblFirstName
			// 
			this.lblFirstName.BackColor = System.Drawing.Color.Transparent;
			this.lblFirstName.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblFirstName.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblFirstName.Location = new System.Drawing.Point(2, 2);
			this.lblFirstName.Name = "lblFirstName";
			this.lblFirstName.Size = new System.Drawing.Size(140, 22);
			this.lblFirstName.Text = "名字";
			this.lblFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// panel1
			// 
			this.panel1.BackColor = System.Drawing.Color.Transparent;
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(3, 3);
			this.panel1.Name = "panel1";
			this.panel1.Controls.Add(this.ndPbox_Photo);
			this.panel1.Size = new System.Drawing.Size(354, 86);
			// 
			// panel2
			// 
			this.panel2.BackColor = System.Drawing.Color.Transparent;
			this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel2.Location = new System.Drawing.Point(184, 3);
			this.panel2.Name = "panel2";
			this.panel2.Controls.Add(this.btn_addImage);
			this.panel2.Controls.Add(this.nd_btn_Edit);
			this.panel2.Controls.Add(this.ndBtnFavorite);
			this.panel2.Size = new System.Drawing.Size(172, 86);
			// 
			// panel3
			// 
			this.panel3.BackColor = System.Drawing.Color.Transparent;
			this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel3.Location = new System.Drawing.Point(3, 95);
			this.panel3.Name = "panel3";
			this.panel3.Controls.Add(this.lblWorkTel);
			this.panel3.Controls.Add(this.lblFamilyTel);
			this.panel3.Controls.Add(this.lblMobile);
			this.panel3.Controls.Add(this.lblMainTel);
			this.panel3.Size = new System.Drawing.Size(172, 139);
			// 
			// panel4
			// 
			this.panel4.BackColor = System.Drawing.Color.Transparent;
			this.panel4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel4.Location = new System.Drawing.Point(184, 95);
			this.panel4.Name = "panel4";
			this.panel4.Controls.Add(this.itemWorkTel);
			this.panel4.Controls.Add(this.itemHomeTel);
			this.panel4.Controls.Add(this.itemMobile);
			this.panel4.Controls.Add(this.itemMainTel);
			this.panel4.Size = new System.Drawing.Size(172, 139);
			// 
			// lblMobile
			// 
			this.lblMobile.AutoSize = false;
			this.lblMobile.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblMobile.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblMobile.Location = new System.Drawing.Point(0, 58);
			this.lblMobile.Name = "lblMobile";
			this.lblMobile.Size = new System.Drawing.Size(65, 24);
			this.lblMobile.Text = "移动电话";
			// 
			// lblFamilyTel
			// 
			this.lblFamilyTel.AutoSize = false;
			this.lblFamilyTel.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblFamilyTel.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblFamilyTel.Location = new System.Drawing.Point(0, 43);
			this.lblFamilyTel.Name = "lblFamilyTel";
			this.lblFamilyTel.Size = new System.Drawing.Size(57, 24);
			this.lblFamilyTel.Text = "家庭电话";
			// 
			// lblWorkTel
			// 
			this.lblWorkTel.AutoSize = false;
			this.lblWorkTel.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblWorkTel.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblWorkTel.Location = new System.Drawing.Point(0, 28);
			this.lblWorkTel.Name = "lblWorkTel";
			this.lblWorkTel.Size = new System.Drawing.Size(57, 24);
			this.lblWorkTel.Text = "办公电话";
			// 
			// lblMainTel
			// 
			this.lblMainTel.AutoSize = false;
			this.lblMainTel.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblMainTel.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblMainTel.Location = new System.Drawing.Point(0, 0);
			this.lblMainTel.Name = "lblMainTel";
			this.lblMainTel.Size = new System.Drawing.Size(57, 24);
			this.lblMainTel.Text = "主要电话";
			// 
			// lblRem
			// 
			this.lblRem.AutoSize = true;
			this.lblRem.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblRem.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblRem.Location = new System.Drawing.Point(0, 13);
			this.lblRem.Name = "lblRem";
			this.lblRem.Size = new System.Drawing.Size(33, 15);
			this.lblRem.Text = "备注";
			// 
			// lblRing
			// 
			this.lblRing.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.lblRing.Location = new System.Drawing.Point(7, 273);
			this.lblRing.Name = "lblRing";
			this.lblRing.Size = new System.Drawing.Size(55, 20);
			this.lblRing.Text = "铃音";
			// 
			// ddlRing
			// 
			this.ddlRing.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
			this.ddlRing.Location = new System.Drawing.Point(66, 271);
			this.ddlRing.Name = "ddlRing";
			this.ddlRing.Size = new System.Drawing.Size(141, 26);
			// 
			// ndBtnFavorite
			// 
			this.ndBtnFavorite.ndErrorDisplay = System.Windows.Forms.ErrorIconAlignment.TopLeft;
			this.ndBtnFavorite.ndIconImageMarginLeft = 0;
			this.ndBtnFavorite.ndIconImageMarginRight = 0;
			this.ndBtnFavorite.ndImageLayoutStyle = GDIControlLib.Controls.FadeButton.ImageLayoutStyle.StretchProportion;
			this.ndBtnFavorite.ndImageMouseDown = ((System.Drawing.Image)(resources.GetObject("ndBtnFavorite.ndImageMouseDown")));
			this.ndBtnFavorite.ndImageMouseDown_920x540 = null;
			this.ndBtnFavorite.ndImageMouseHover = ((System.Drawing.Image)(resources.GetObject("ndBtnFavorite.ndImageMouseHover")));
			this.ndBtnFavorite.ndImageMouseHover_920x540 = null;
			this.ndBtnFavorite.ndImageMouseLeave = ((System.Drawing.Image)(resources.GetObject("ndBtnFavorite.ndImageMouseLeave")));
			this.ndBtnFavorite.ndImageMouseLeave_920x540 = null;
			this.ndBtnFavorite.ndText = "";
			this.ndBtnFavorite.ndToolTip = null;
			this.ndBtnFavorite.Font = new System.Drawing.Font("Tahoma", 16F);
			this.ndBtnFavorite.Location = new System.Drawing.Point(130, 4);
			this.ndBtnFavorite.Name = "ndBtnFavorite";
			this.ndBtnFavorite.Size = new System.Drawing.Size(45, 45);
			this.ndBtnFavorite.MouseDown += new System.Windows.Forms.MouseEventHandler(this.ndBtnFavorite_MouseDown);
			this.ndBtnFavorite.MouseMove += new System.Windows.Forms.MouseEventHandler(this.ndBtnFavorite_MouseMove);
			this.ndBtnFavorite.MouseUp += new System.Windows.Forms.MouseEventHandler(this.ndBtnFavorite_MouseUp);
			// 
			// ndPbox_Photo
			// 
			this.ndPbox_Photo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.ndPbox_Photo.Dock = System.Windows.Forms.DockStyle.Left;
			this.ndPbox_Photo.Name = "ndPbox_Photo";
			this.ndPbox_Photo.Size = new System.Drawing.Size(54, 54);
			this.ndPbox_Photo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
			this.ndPbox_Photo.DoubleClick += new System.EventHandler(this.ndPbox_Photo_DoubleClick);
			// 
			// btn_addImage
			// 
			this.btn_addImage.Location = new System.Drawing.Point(4, 4);
			this.btn_addImage.Name = "btn_addImage";
			this.btn_addImage.Size = new System.Drawing.Size(120, 22);
			this.btn_addImage.Click += new System.EventHandler(this.btn_addImage_Click);
			// 
			// nd_btn_Edit
			// 
			this.nd_btn_Edit.Location = new System.Drawing.Point(4, 28);
			this.nd_btn_Edit.Name = "nd_btn_Edit";
			this.nd_btn_Edit.Size = new System.Drawing.Size(120, 22);
			this.nd_btn_Edit.Click += new System.EventHandler(this.nd_btn_Edit_Click);
			// 
			// txtFirstName, txtLastName, txtCompany, txtRemark
			// 
			this.txtFirstName.Dock = System.Windows.Forms.DockStyle.Fill;
			this.txtFirstName.Name = "txtFirstName";
			this.txtLastName.Dock = System.Windows.Forms.DockStyle.Fill;
			this.txtLastName.Name = "txtLastName";
			this.txtCompany.Dock = System.Windows.Forms.DockStyle.Fill;
			this.txtCompany.Name = "txtCompany";
			this.txtRemark.Dock = System.Windows.Forms.DockStyle.Fill;
			this.txtRemark.Name = "txtRemark";
			// 
			// itemMainTel, itemMobile, itemHomeTel, itemWorkTel
			// 
			this.itemMainTel.Dock = System.Windows.Forms.DockStyle.Top;
			this.itemMainTel.Name = "itemMainTel";
			this.itemMainTel.Size = new System.Drawing.Size(180, 24);
			this.itemMobile.Dock = System.Windows.Forms.DockStyle.Top;
			this.itemMobile.Name = "itemMobile";
			this.itemMobile.Size = new System.Drawing.Size(180, 24);
			this.itemHomeTel.Dock = System.Windows.Forms.DockStyle.Top;
			this.itemHomeTel.Name = "itemHomeTel";
			this.itemHomeTel.Size = new System.Drawing.Size(180, 24);
			this.itemWorkTel.Dock = System.Windows.Forms.DockStyle.Top;
			this.itemWorkTel.Name = "itemWorkTel";
			this.itemWorkTel.Size = new System.Drawing.Size(180, 24);
			// 
			// ContactEditForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.AutoScroll = true;
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = new System.Drawing.Size(360, 300);
			this.Controls.Add(this.tableLayoutPanel1);
			this.Controls.Add(this.lblRing);
			this.Controls.Add(this.ddlRing);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.KeyPreview = true;
			this.Name = "ContactEditForm";
			this.Text = "编辑联系人";
			this.Deactivate += new System.EventHandler(this.ContactEditForm_VisibleChanged);
			this.Load += new System.EventHandler(this.ContactEditForm_Load);
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ContactEditForm_KeyDown);
			this.VisibleChanged += new System.EventHandler(this.ContactEditForm_VisibleChanged);
			this.tableLayoutPanel1.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion
        #endregion
    }
}
