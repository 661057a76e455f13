using System;
using PriviZo.Functions.AddressBook;
using PriviZo.UI.Controls;
using System.Windows.Forms;
using ndFunctions;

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
    }
}
