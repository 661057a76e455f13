using System;
using System.Collections.Generic;
using PriviZo.Functions.AddressBook;
using System.Windows.Forms;
using PriviZo.Windows.Forms;

namespace PriviZo.Functions.AddressBook
{
    public partial class ContactEditForm : Form, IContactView
    {
        /// <summary>
        /// 用于标记用户是否正在编辑联系人
        /// </summary>
        private bool isEditing = false;
        /// <summary>
        /// 是否正在添加联系人详细信息时
        /// </summary>
        private bool isAdding = false;
        /// <summary>
        /// 是否允许编辑联系人
        /// </summary>
        private bool isEnable = true;
        /// <summary>
        /// Holds the favourites state for the contact shown in this form.
        /// </summary>
        private ContactFavoriteManager favoriteManager;
        /// <summary>
        /// 当前铃音
        /// </summary>
        private string currentRingTone = string.Empty;
        /// <summary>
        /// The contact shown, its fields and their edit.
        /// </summary>
        private readonly ContactPresenter presenter;
        /// <summary>
        /// Whether the favourite button is held down, by a press that began on it.
        /// </summary>
        private bool favoritePressed;

        public ContactEditForm(ResourceInterface ndResource)
        {
            InitializeComponent();
            favoriteManager = new ContactFavoriteManager();
            presenter = new ContactPresenter(ndResource, value => isEditing = value, () => BeginEditCallback, () => DataSourceChangedCallback, () => SendSmsCallback);
            presenter.Add("FirstName", txtFirstName, lblFirstName);
            presenter.Add("LastName", txtLastName, lblLastName);
            presenter.Add("Company", txtCompany, lblCompany);
            presenter.Add("MainTel", itemMainTel, lblMainTel);
            presenter.Add("Mobile", itemMobile, lblMobile);
            presenter.Add("HomeTel", itemHomeTel, lblFamilyTel);
            presenter.Add("WorkTel", itemWorkTel, lblWorkTel);
            presenter.Add("Remark", txtRemark, lblRem);
            presenter.Add("Ring", ddlRing, lblRing);
        }

        /// <summary>
        /// 获取是否正在编辑联系人
        /// </summary>
        public bool IsEditing
        {
            // Read-only outside the form; only the form itself switches edit mode.
            get { return isEditing; }
        }

        /// <summary>
        /// 当联系人详情被更改时触发的委托
        /// </summary>
        public DataSourceChangedDelegate DataSourceChangedCallback;
        /// <summary>
        /// 当联系人开始被修改之前，引发的事件的委托
        /// </summary>
        public BeginEditDelegate BeginEditCallback;
        /// <summary>
        /// 点击号码图标时触发的委托
        /// </summary>
        public SendSMSDelegate SendSmsCallback;

        /// <summary>
        /// 图片双击时打开图片编辑
        /// </summary>
        private void ndPbox_Photo_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicking the photo goes to the same image editor as the edit button, so both
            // entry points behave alike.
            EditImage();
        }

        /// <summary>
        /// 图片编辑功能
        /// </summary>
        private void nd_btn_Edit_Click(object sender, EventArgs e)
        {
            // Shares EditImage with the photo double-click handler.
            EditImage();
        }
        private void ContactEditForm_Load(object sender, EventArgs e)
        {
            // Interface setup waits for Load so that the designer-created controls already exist.
            SetInterface();
        }
        private void btn_addImage_Click(object sender, EventArgs e)
        {
            // Adding a photo is a separate path from editing an existing one.
            AddImage();
        }

        public void ShowContact(int contactId, IDictionary<string, string> values)
        {
            presenter.Show(contactId, values);
            currentRingTone = presenter["Ring"];
            ndPbox_Photo.Image = null;
            presenter.ShowFavorite(favoriteManager, ndBtnFavorite);
        }

        private void SetInterface()
        {
            this.Text = presenter.Text("AddressBook.ContactEditForm.Text");
            btn_addImage.ndText = presenter.Text("AddressBook.Button.AddImage");
            nd_btn_Edit.ndText = presenter.Text("AddressBook.Button.EditImage");
            ddlRing.Items.Add(presenter.Text("AddressBook.Ring.Default"));
            presenter.ShowFavorite(favoriteManager, ndBtnFavorite);
        }

        /// <summary>
        /// Another picture file for the photo.
        /// </summary>
        private void EditImage()
        {
            presenter.ChoosePhoto(ndPbox_Photo);
        }

        /// <summary>
        /// A picture file as the photo.
        /// </summary>
        private void AddImage()
        {
            presenter.ChoosePhoto(ndPbox_Photo);
        }

        private void ndBtnFavorite_MouseDown(object sender, MouseEventArgs e)
        {
            favoritePressed = e.Button == MouseButtons.Left;
        }

        /// <summary>
        /// Moving off the button while holding it down lets it go without a change.
        /// </summary>
        private void ndBtnFavorite_MouseMove(object sender, MouseEventArgs e)
        {
            favoritePressed &= ndBtnFavorite.ClientRectangle.Contains(e.Location);
        }

        /// <summary>
        /// Letting the button go over it marks the contact as a favourite or takes the mark away.
        /// </summary>
        private void ndBtnFavorite_MouseUp(object sender, MouseEventArgs e)
        {
            if (favoritePressed && ndBtnFavorite.ClientRectangle.Contains(e.Location))
            {
                presenter.ToggleFavorite(favoriteManager, ndBtnFavorite);
            }
            favoritePressed = false;
        }

        /// <summary>
        /// Enter ends the edit of a field and keeps it, Escape drops it.
        /// </summary>
        private void ContactEditForm_KeyDown(object sender, KeyEventArgs e)
        {
            presenter.KeyDown(e);
        }

        /// <summary>
        /// The form hidden or left: the edit of a field ends and is kept.
        /// </summary>
        private void ContactEditForm_VisibleChanged(object sender, EventArgs e)
        {
            presenter.EndEdit(true);
        }
    }
}
