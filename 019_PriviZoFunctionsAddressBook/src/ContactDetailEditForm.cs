using System;
using PriviZo.UI.Controls;
using System.Windows.Forms;
using PriviZo.Functions.AddressBook.vCard21;
using ndFunctions;
using Microsoft.Win32;
using GDIControlLib.Controls;

namespace PriviZo.Functions.AddressBook
{
    public partial class ContactDetailEditForm : Form, IContactView
    {
        /// <summary>
        /// Designer container; holds components created by the designer so they can be disposed
        /// together.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private FadeButton nd_btn_Add;
        private TableLayoutPanel tlp_Container;
        private Label lblLastName;
        private Label lblFirstName;
        private Label lblCompany;
        private Label lblMainTel;
        private Label lblMobile;
        private Label lblWorkTel;
        private Label lblFamilyTel;
        private FlowLayoutPanel flp_Container;
        private Label lblLastPhonetic;
        private Label lblFirstPhonetic;
        private Label lblMiddleName;
        private Label lblNickName;
        private Label lblPrefix;
        private Label lblSuffix;
        private Label lblBirthday;
        private Label lblJobTitle;
        private Label lblDepartment;
        private Panel ndPnlContainer;
        private Panel panel1;
        private Panel panel2;
        private Panel panel4;
        private Panel panel3;
        private Label lblRing;
        private ComboBox ddlRing;
        private FadeButton ndBtnFavorite;
        private Label lblRem;

        #region IContactView 成员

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
        /// Holds the favourites state for the contact shown in this detail form.
        /// </summary>
        private ContactFavoriteManager favoriteManager;
        /// <summary>
        /// Menu offering extra fields that can be added to the contact.
        /// </summary>
        private ContextMenuStrip AddFieldMenu;
        /// <summary>
        /// Menu for choosing the label of a detail item.
        /// </summary>
        private ContextMenuStrip LabelSelectionMenu;
        /// <summary>
        /// 当前铃音
        /// </summary>
        private string currentRingTone = string.Empty;
        /// <summary>
        /// 获取是否正在编辑联系人
        /// </summary>
        public bool IsEditing
        {
            // Read-only outside the form; only the form itself switches edit mode.
            get { return isEditing; }
        }
        #endregion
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

        private void ContactEditForm_Load(object sender, EventArgs e)
        {
            // Interface setup waits for Load so that the controls already exist.
            SetInterface();
        }

        /// <summary>
        /// 图片双击时打开图片编辑
        /// </summary>
        private void ndPbox_Photo_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicking the photo and the edit button both lead to EditImage.
            EditImage();
        }

        /// <summary>
        /// 图片编辑功能
        /// </summary>
        private void nd_btn_Edit_Click(object sender, EventArgs e)
        {
            EditImage();
        }

        private void btn_addImage_Click(object sender, EventArgs e)
        {
            // Adding a photo is kept apart from editing an existing one.
            AddImage();
        }
        
    }
}
