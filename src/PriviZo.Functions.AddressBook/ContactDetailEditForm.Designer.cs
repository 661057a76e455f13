using System.Windows.Forms;
using GDIControlLib.Controls;

namespace PriviZo.Functions.AddressBook
{
    partial class ContactDetailEditForm
    {
        private PictureBox ndPbox_Photo;
        private FadeButton btn_addImage;
        private FadeButton nd_btn_Edit;
        private ContactItem itemMainTel;
        private ContactItem itemMobile;
        private ContactItem itemHomeTel;
        private ContactItem itemWorkTel;

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The layout: the photo with its buttons, a caption | value row a field (the extra ones
        /// hidden until the contact has them or they are added), the fixed numbers under their
        /// captions, the numbers the user added, the add button, the remark and the ring.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ContactDetailEditForm));
            this.components = new System.ComponentModel.Container();
            this.ndPnlContainer = new Panel();
            this.tlp_Container = new TableLayoutPanel();
            this.flp_Container = new FlowLayoutPanel();
            this.panel1 = new Panel();
            this.panel2 = new Panel();
            this.panel3 = new Panel();
            this.panel4 = new Panel();
            this.ndPbox_Photo = new PictureBox();
            this.btn_addImage = new FadeButton();
            this.nd_btn_Edit = new FadeButton();
            this.ndBtnFavorite = new FadeButton();
            this.nd_btn_Add = new FadeButton();
            this.ddlRing = new ComboBox();
            this.AddFieldMenu = new ContextMenuStrip(this.components);
            this.LabelSelectionMenu = new ContextMenuStrip(this.components);
            this.itemMainTel = new ContactItem();
            this.itemMobile = new ContactItem();
            this.itemHomeTel = new ContactItem();
            this.itemWorkTel = new ContactItem();
            foreach (ContactItem item in new ContactItem[] { this.itemWorkTel, this.itemHomeTel, this.itemMobile, this.itemMainTel })
            {
                item.Dock = DockStyle.Top;
                item.Size = new System.Drawing.Size(180, 24);
                this.panel4.Controls.Add(item);
            }
            this.lblFirstName = new Label();
            this.lblLastName = new Label();
            this.lblCompany = new Label();
            this.lblLastPhonetic = new Label();
            this.lblFirstPhonetic = new Label();
            this.lblMiddleName = new Label();
            this.lblNickName = new Label();
            this.lblPrefix = new Label();
            this.lblSuffix = new Label();
            this.lblBirthday = new Label();
            this.lblJobTitle = new Label();
            this.lblDepartment = new Label();
            this.lblRem = new Label();
            this.lblRing = new Label();
            this.lblMainTel = new Label();
            this.lblMobile = new Label();
            this.lblFamilyTel = new Label();
            this.lblWorkTel = new Label();
            foreach (Label label in new Label[] { this.lblWorkTel, this.lblFamilyTel, this.lblMobile, this.lblMainTel })
            {
                label.Dock = DockStyle.Top;
                label.Height = 24;
                label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
                this.panel3.Controls.Add(label);
            }
            this.tlp_Container.SuspendLayout();
            this.SuspendLayout();
            // 
            // ndPnlContainer
            // 
            this.ndPnlContainer.AutoScroll = true;
            this.ndPnlContainer.Dock = DockStyle.Fill;
            this.ndPnlContainer.Controls.Add(this.tlp_Container);
            // 
            // tlp_Container
            // 
            this.tlp_Container.AutoSize = true;
            this.tlp_Container.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.tlp_Container.ColumnCount = 2;
            this.tlp_Container.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.tlp_Container.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.tlp_Container.Dock = DockStyle.Top;
            this.tlp_Container.Name = "tlp_Container";
            // 
            // panel1, panel2: the photo, its buttons and the favourite button
            // 
            this.panel1.Height = 56;
            this.panel2.Height = 56;
            this.panel1.Controls.Add(this.ndPbox_Photo);
            this.panel2.Controls.Add(this.btn_addImage);
            this.panel2.Controls.Add(this.nd_btn_Edit);
            this.panel2.Controls.Add(this.ndBtnFavorite);
            this.ndPbox_Photo.BorderStyle = BorderStyle.FixedSingle;
            this.ndPbox_Photo.Dock = DockStyle.Left;
            this.ndPbox_Photo.Name = "ndPbox_Photo";
            this.ndPbox_Photo.Size = new System.Drawing.Size(54, 54);
            this.ndPbox_Photo.SizeMode = PictureBoxSizeMode.Zoom;
            this.ndPbox_Photo.DoubleClick += new System.EventHandler(this.ndPbox_Photo_DoubleClick);
            this.btn_addImage.Location = new System.Drawing.Point(4, 4);
            this.btn_addImage.Size = new System.Drawing.Size(120, 22);
            this.btn_addImage.Click += new System.EventHandler(this.btn_addImage_Click);
            this.nd_btn_Edit.Location = new System.Drawing.Point(4, 28);
            this.nd_btn_Edit.Size = new System.Drawing.Size(120, 22);
            this.nd_btn_Edit.Click += new System.EventHandler(this.nd_btn_Edit_Click);
            this.ndBtnFavorite.ndImageLayoutStyle = FadeButton.ImageLayoutStyle.StretchProportion;
            this.ndBtnFavorite.ndImageMouseDown = ((System.Drawing.Image)(resources.GetObject("ndBtnFavorite.ndImageMouseDown")));
            this.ndBtnFavorite.ndImageMouseHover = ((System.Drawing.Image)(resources.GetObject("ndBtnFavorite.ndImageMouseHover")));
            this.ndBtnFavorite.ndImageMouseLeave = ((System.Drawing.Image)(resources.GetObject("ndBtnFavorite.ndImageMouseLeave")));
            this.ndBtnFavorite.Font = new System.Drawing.Font("Tahoma", 16F);
            this.ndBtnFavorite.Location = new System.Drawing.Point(130, 4);
            this.ndBtnFavorite.Name = "ndBtnFavorite";
            this.ndBtnFavorite.Size = new System.Drawing.Size(45, 45);
            this.ndBtnFavorite.Click += new System.EventHandler(this.ndBtnFavorite_Click);
            // 
            // flp_Container: the numbers the user added; nd_btn_Add opens AddFieldMenu
            // 
            this.flp_Container.AutoSize = true;
            this.flp_Container.FlowDirection = FlowDirection.TopDown;
            this.flp_Container.WrapContents = false;
            this.nd_btn_Add.Size = new System.Drawing.Size(120, 22);
            this.nd_btn_Add.Click += new System.EventHandler(this.nd_btn_Add_Click);
            this.AddFieldMenu.Opening += new System.ComponentModel.CancelEventHandler(this.AddFieldMenu_Opening);
            this.AddFieldMenu.ItemClicked += new ToolStripItemClickedEventHandler(this.AddFieldMenu_ItemClicked);
            this.LabelSelectionMenu.ItemClicked += new ToolStripItemClickedEventHandler(this.LabelSelectionMenu_ItemClicked);
            foreach (string key in new string[] { LableKeyType.Mobile, LableKeyType.Home, LableKeyType.Work, LableKeyType.Pager, LableKeyType.Other })
            {
                this.LabelSelectionMenu.Items.Add(key).Tag = key;
            }
            // 
            // the rows
            // 
            this.AddRow(this.panel1, this.panel2, null);
            this.AddRow(this.lblFirstName, new TextBox(), "FirstName");
            this.AddRow(this.lblLastName, new TextBox(), "LastName");
            this.AddRow(this.lblCompany, new TextBox(), "Company");
            this.AddExtraRow(this.lblLastPhonetic, "LastPhonetic");
            this.AddExtraRow(this.lblFirstPhonetic, "FirstPhonetic");
            this.AddExtraRow(this.lblMiddleName, "MiddleName");
            this.AddExtraRow(this.lblNickName, "NickName");
            this.AddExtraRow(this.lblPrefix, "Prefix");
            this.AddExtraRow(this.lblSuffix, "Suffix");
            this.AddExtraRow(this.lblBirthday, "Birthday");
            this.AddExtraRow(this.lblJobTitle, "JobTitle");
            this.AddExtraRow(this.lblDepartment, "Department");
            this.AddRow(this.panel3, this.panel4, null);
            this.presenter.Add("MainTel", this.itemMainTel, this.lblMainTel);
            this.presenter.Add("Mobile", this.itemMobile, this.lblMobile);
            this.presenter.Add("HomeTel", this.itemHomeTel, this.lblFamilyTel);
            this.presenter.Add("WorkTel", this.itemWorkTel, this.lblWorkTel);
            this.AddRow(this.flp_Container, null, null);
            this.tlp_Container.SetColumnSpan(this.flp_Container, 2);
            this.AddRow(new Label(), this.nd_btn_Add, null);
            this.nd_btn_Add.Dock = DockStyle.None;
            this.AddRow(this.lblRem, new TextBox(), "Remark");
            this.AddRow(this.lblRing, this.ddlRing, "Ring");
            this.AddFieldMenu.Items.Add(this.presenter.Text("AddressBook.Label.Phone"));
            // 
            // ContactDetailEditForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(360, 480);
            this.Controls.Add(this.ndPnlContainer);
            this.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.FormBorderStyle = FormBorderStyle.None;
            this.KeyPreview = true;
            this.Name = "ContactDetailEditForm";
            this.Load += new System.EventHandler(this.ContactDetailEditForm_Load);
            this.KeyDown += new KeyEventHandler(this.ContactDetailEditForm_KeyDown);
            this.Deactivate += new System.EventHandler(this.ContactDetailEditForm_VisibleChanged);
            this.VisibleChanged += new System.EventHandler(this.ContactDetailEditForm_VisibleChanged);
            this.tlp_Container.ResumeLayout(false);
            this.tlp_Container.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
