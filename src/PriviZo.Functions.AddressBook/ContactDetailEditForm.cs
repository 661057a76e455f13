using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using PriviZo.Windows.Forms;
using PriviZo.Functions.AddressBook.vCard21;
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
        /// <summary>
        /// The contact shown, its fields and their edit.
        /// </summary>
        private readonly ContactPresenter presenter;
        /// <summary>
        /// The caption and box of each extra field, by its name.
        /// </summary>
        private readonly Dictionary<string, Control[]> extraRows = new Dictionary<string, Control[]>();
        /// <summary>
        /// How many numbers the user added; names the next one.
        /// </summary>
        private int addedNumbers;
        /// <summary>
        /// The number whose label LabelSelectionMenu chooses.
        /// </summary>
        private ContactItem labelTarget;

        public ContactDetailEditForm(ResourceInterface ndResource)
        {
            favoriteManager = new ContactFavoriteManager();
            presenter = new ContactPresenter(ndResource, value => isEditing = value, () => BeginEditCallback, () => DataSourceChangedCallback, () => SendSmsCallback);
            InitializeComponent();
        }

        /// <summary>
        /// A row of tlp_Container: a caption and the field beside it, which the contact's value
        /// of that name fills when it has a name.
        /// </summary>
        private void AddRow(Control caption, Control field, string name)
        {
            int row = tlp_Container.RowCount++;
            tlp_Container.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            tlp_Container.Controls.Add(caption, 0, row);
            caption.Dock = DockStyle.Fill;
            if (caption is Label)
            {
                ((Label)caption).TextAlign = ContentAlignment.MiddleLeft;
            }
            if (field != null)
            {
                tlp_Container.Controls.Add(field, 1, row);
                field.Dock = DockStyle.Fill;
            }
            if (name != null)
            {
                presenter.Add(name, field, caption as Label);
            }
        }

        /// <summary>
        /// A row of a field that shows when the contact has it or AddFieldMenu adds it.
        /// </summary>
        private void AddExtraRow(Label caption, string name)
        {
            TextBox box = new TextBox();
            AddRow(caption, box, name);
            extraRows[name] = new Control[] { caption, box };
            caption.Visible = box.Visible = false;
            AddFieldMenu.Items.Add(caption.Text).Tag = name;
        }

        public void ShowContact(int contactId, IDictionary<string, string> values)
        {
            foreach (ContactItem added in flp_Container.Controls.OfType<ContactItem>().ToList())
            {
                presenter.Remove(added);
                added.Dispose();
            }
            presenter.Show(contactId, values);
            foreach (KeyValuePair<string, Control[]> row in extraRows)
            {
                row.Value[0].Visible = row.Value[1].Visible = presenter[row.Key].Length > 0;
            }
            currentRingTone = presenter["Ring"];
            ndPbox_Photo.Image = null;
            presenter.ShowFavorite(favoriteManager, ndBtnFavorite);
        }

        private void SetInterface()
        {
            this.Text = presenter.Text("AddressBook.ContactDetailEditForm.Text");
            btn_addImage.ndText = presenter.Text("AddressBook.Button.AddImage");
            nd_btn_Edit.ndText = presenter.Text("AddressBook.Button.EditImage");
            nd_btn_Add.ndText = presenter.Text("AddressBook.Button.AddField");
            ddlRing.Items.Add(presenter.Text("AddressBook.Ring.Default"));
            foreach (ToolStripItem item in LabelSelectionMenu.Items)
            {
                item.Text = presenter.Text("AddressBook.LabelKey." + item.Tag);
            }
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

        private void ndBtnFavorite_Click(object sender, EventArgs e)
        {
            presenter.ToggleFavorite(favoriteManager, ndBtnFavorite);
        }

        private void ContactDetailEditForm_KeyDown(object sender, KeyEventArgs e)
        {
            presenter.KeyDown(e);
        }

        /// <summary>
        /// The form hidden or left: the edit of a field ends and is kept.
        /// </summary>
        private void ContactDetailEditForm_VisibleChanged(object sender, EventArgs e)
        {
            presenter.EndEdit(true);
        }

        private void nd_btn_Add_Click(object sender, EventArgs e)
        {
            AddFieldMenu.Show(nd_btn_Add, new Point(0, nd_btn_Add.Height));
        }

        /// <summary>
        /// Offers the extra fields not shown yet, and a number.
        /// </summary>
        private void AddFieldMenu_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            foreach (ToolStripItem item in AddFieldMenu.Items)
            {
                item.Visible = item.Tag == null || !extraRows[(string)item.Tag][1].Visible;
            }
        }

        /// <summary>
        /// Shows the chosen extra field's row, or adds a number (labelled mobile) to flp_Container.
        /// </summary>
        private void AddFieldMenu_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            AddFieldMenu.Close();
            if (e.ClickedItem.Tag != null)
            {
                Control[] row = extraRows[(string)e.ClickedItem.Tag];
                row[0].Visible = row[1].Visible = true;
            }
            else
            {
                ContactItem item = new ContactItem();
                item.BtnLabelKey = LableKeyType.Mobile;
                item.BtnLabelText = presenter.Text("AddressBook.LabelKey." + LableKeyType.Mobile);
                item.BtnDeleteText = presenter.Text("AddressBook.Button.Delete");
                item.Size = new Size(340, 24);
                item.BtnLabelClick += Number_BtnLabelClick;
                item.BtnDeleteClick += Number_BtnDeleteClick;
                flp_Container.Controls.Add(item);
                presenter.Add("Phone" + (++addedNumbers), item, null);
            }
        }

        private void Number_BtnLabelClick(object sender, EventArgs e)
        {
            labelTarget = (ContactItem)sender;
            LabelSelectionMenu.Show(Cursor.Position);
        }

        /// <summary>
        /// Gives the number the chosen label, as a change of the contact.
        /// </summary>
        private void LabelSelectionMenu_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            ContactItem item = labelTarget;
            LabelSelectionMenu.Close();
            presenter.Change(item, delegate
            {
                item.BtnLabelKey = (string)e.ClickedItem.Tag;
                item.BtnLabelText = e.ClickedItem.Text;
            });
        }

        /// <summary>
        /// Takes the number away, as a change of the contact.
        /// </summary>
        private void Number_BtnDeleteClick(object sender, EventArgs e)
        {
            ContactItem item = (ContactItem)sender;
            presenter.Change(item, delegate
            {
                presenter.Remove(item);
                item.Dispose();
            });
        }

        private void ContactDetailEditForm_Load(object sender, EventArgs e)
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
