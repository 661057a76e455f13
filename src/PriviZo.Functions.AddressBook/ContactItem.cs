/*
 * One row of contact detail: a label button, a value text box and a trailing button in a
 * three-column table, with a delete button docked to the left. Most public properties pass
 * straight through to those children, so the row keeps no copy of them. The constructor wires the
 * children so that the row raises its own click and text events with itself as sender. OnLayout
 * then uses the label key to decide whether the label and delete buttons show and how wide the
 * first column is.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// 联系人详情中的一项
    /// </summary>
    public partial class ContactItem : UserControl
    {
        /// <summary>
        /// Any object a caller attaches to the row; the row only stores and returns it, and nothing
        /// here displays it.
        /// </summary>
        private object value;
        private string tooltip = string.Empty;
        /// <summary>
        /// Empty for a row fixed under a form caption. A key such as LableKeyType.Mobile, "MOBILE",
        /// marks a row the user added, and OnLayout reads it.
        /// </summary>
        private string labelKey = string.Empty;
        /// <summary>
        /// Starts at 3; TypeId only reads it, and no member of this control assigns it.
        /// </summary>
        private int typeId = 3;

        /// <summary>
        /// InitializeComponent must run first, because InitControls hooks events on the buttons and
        /// box it creates; in the other order the hooks would hit null fields and throw.
        /// </summary>
        public ContactItem()
        {
            InitializeComponent();
            InitControls();
        }

        public int TypeId
        {
            get { return typeId; }
        }

        public object Value
        {
            get { return value; }
            set { this.value = value; }
        }

        #region 删除按钮

        /// <summary>
        /// Read-only: OnLayout sets the button's visibility from the label key, and Control.Visible
        /// also reads false while the row or any parent is hidden.
        /// </summary>
        [Category("ContactItem")]
        public bool BtnDeleteVisible
        {
            get { return ndBtnDelete.Visible; }
        }

        [Category("ContactItem")]
        public string BtnDeleteText
        {
            get { return ndBtnDelete.ndText; }
            set { ndBtnDelete.ndText = value; }
        }

        [Category("ContactItem")]
        public ContentAlignment BtnDeleteTextAlign
        {
            get { return ndBtnDelete.ndTextAlign; }
            set { ndBtnDelete.ndTextAlign = value; }
        }

        [Category("ContactItem")]
        public Color BtnDeleteTextColor
        {
            get { return ndBtnDelete.ndTextColor; }
            set { ndBtnDelete.ndTextColor = value; }
        }

        [Category("ContactItem")]
        public Image BtnDeleteMouseDownImage
        {
            get { return ndBtnDelete.ndImageMouseDown; }
            set { ndBtnDelete.ndImageMouseDown = value; }
        }

        [Category("ContactItem")]
        public Image BtnDeleteMouseHoverImage
        {
            get { return ndBtnDelete.ndImageMouseHover; }
            set { ndBtnDelete.ndImageMouseHover = value; }
        }

        [Category("ContactItem")]
        public Image BtnDeleteMouseLeaveImage
        {
            get { return ndBtnDelete.ndImageMouseLeave; }
            set { ndBtnDelete.ndImageMouseLeave = value; }
        }

        [Category("ContactItem")]
        public string BtnDeleteToolTip
        {
            get { return ndBtnDelete.ndToolTip; }
        }

        #endregion

        #region 标签按钮

        [Category("ContactItem")]
        public bool BtnLabelVisible
        {
            get { return ndBtnLabel.Visible; }
        }

        /// <summary>
        /// The caption on the label button. Set it together with BtnLabelKey so the shown text and
        /// the stored key agree, as the label menu handler does.
        /// </summary>
        [Category("ContactItem")]
        public string BtnLabelText
        {
            get { return ndBtnLabel.ndText; }
            set { ndBtnLabel.ndText = value; }
        }

        /// <summary>
        /// Only stores the key; the buttons and the first column follow it at the next OnLayout,
        /// not at the moment it is set.
        /// </summary>
        [Category("ContactItem")]
        public string BtnLabelKey
        {
            get { return labelKey; }
            set { labelKey = value; }
        }

        [Category("ContactItem")]
        public ContentAlignment BtnLabelTextAlign
        {
            get { return ndBtnLabel.ndTextAlign; }
            set { ndBtnLabel.ndTextAlign = value; }
        }

        [Category("ContactItem")]
        public Color BtnLabelTextColor
        {
            get { return ndBtnLabel.ndTextColor; }
            set { ndBtnLabel.ndTextColor = value; }
        }

        [Category("ContactItem")]
        public Image BtnLabelMouseDownImage
        {
            get { return ndBtnLabel.ndImageMouseDown; }
            set { ndBtnLabel.ndImageMouseDown = value; }
        }

        [Category("ContactItem")]
        public Image BtnLabelMouseHoverImage
        {
            get { return ndBtnLabel.ndImageMouseHover; }
            set { ndBtnLabel.ndImageMouseHover = value; }
        }

        [Category("ContactItem")]
        public Image BtnLabelMouseLeaveImage
        {
            get { return ndBtnLabel.ndImageMouseLeave; }
            set { ndBtnLabel.ndImageMouseLeave = value; }
        }

        [Category("ContactItem")]
        public string BtnLabelToolTip
        {
            get { return ndBtnLabel.ndToolTip; }
        }

        #endregion

        #region 扩展按钮

        [Category("ContactItem")]
        public bool BtnExVisible
        {
            get { return ndBtnEx.Visible; }
        }

        [Category("ContactItem")]
        public string BtnExText
        {
            get { return ndBtnEx.ndText; }
            set { ndBtnEx.ndText = value; }
        }

        [Category("ContactItem")]
        public ContentAlignment BtnExTextAlign
        {
            get { return ndBtnEx.ndTextAlign; }
            set { ndBtnEx.ndTextAlign = value; }
        }

        [Category("ContactItem")]
        public Color BtnExTextColor
        {
            get { return ndBtnEx.ndTextColor; }
            set { ndBtnEx.ndTextColor = value; }
        }

        [Category("ContactItem")]
        public Image BtnExMouseDownImage
        {
            get { return ndBtnEx.ndImageMouseDown; }
            set { ndBtnEx.ndImageMouseDown = value; }
        }

        [Category("ContactItem")]
        public Image BtnExMouseHoverImage
        {
            get { return ndBtnEx.ndImageMouseHover; }
            set { ndBtnEx.ndImageMouseHover = value; }
        }

        [Category("ContactItem")]
        public Image BtnExMouseLeaveImage
        {
            get { return ndBtnEx.ndImageMouseLeave; }
            set { ndBtnEx.ndImageMouseLeave = value; }
        }

        [Category("ContactItem")]
        public string BtnExToolTip
        {
            get { return ndBtnEx.ndToolTip; }
        }

        [Category("ContactItem")]
        public Image BtnExIcon
        {
            get { return ndBtnEx.ndIconImage; }
            set { ndBtnEx.ndIconImage = value; }
        }

        [Category("ContactItem")]
        public ContentAlignment BtnExIconAlign
        {
            get { return ndBtnEx.ndIconImageAlign; }
            set { ndBtnEx.ndIconImageAlign = value; }
        }

        #endregion

        [Category("ContactItem")]
        public string ToolTip
        {
            get { return tooltip; }
        }

        /// <summary>
        /// Hides Control.Text: the value shown and edited in the row's box.
        /// </summary>
        [Category("ContactItem")]
        public new string Text
        {
            // Reads and writes the box directly. Because this hides Control.Text rather than
            // overriding it, a call through a Control-typed reference reaches the base property
            // instead of the box.
            get { return txtValue.Text; }
            set { txtValue.Text = value; }
        }

        public event EventHandler BtnDeleteClick;
        public event EventHandler BtnLabelClick;
        public event EventHandler BtnExClick;
        /// <summary>
        /// Hides Control.TextChanged the same way: handlers attached through a Control reference
        /// join the base event, which edits in the box do not raise.
        /// </summary>
        public new event EventHandler TextChanged;

        /// <summary>
        /// Raises the row's events, with the row as sender, from its buttons and its box.
        /// </summary>
        private void InitControls()
        {
            // Each handler checks for null because an event with no subscriber is null. Each
            // passes this rather than the inner button, so the form's handlers can cast sender to
            // ContactItem.
            ndBtnDelete.Click += delegate(object sender, EventArgs e) { if (BtnDeleteClick != null) BtnDeleteClick(this, e); };
            ndBtnLabel.Click += delegate(object sender, EventArgs e) { if (BtnLabelClick != null) BtnLabelClick(this, e); };
            ndBtnEx.Click += delegate(object sender, EventArgs e) { if (BtnExClick != null) BtnExClick(this, e); };
            // Setting Text changes the box too, so filling the row from code raises TextChanged
            // whenever the value differs, just as typing does.
            txtValue.TextChanged += delegate(object sender, EventArgs e) { if (TextChanged != null) TextChanged(this, e); };
        }

        /// <summary>
        /// A row with a label key is a number the user added: it shows its label, which can be
        /// changed, and its delete button. A row without one stands in a fixed place under a
        /// caption of its form and shows neither.
        /// </summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            bool free = !string.IsNullOrEmpty(labelKey);
            ndBtnLabel.Visible = ndBtnDelete.Visible = free;
            // Column 0 holds the label button and is sized in percent. For a 340-pixel added row,
            // the 18-pixel delete button leaves 322 pixels, and 30 percent of that gives the label
            // about 97.
            float width = free ? 30F : 0F;
            // Writing a style makes the table lay out again, so the width is written only when it
            // actually differs.
            if (tlp_Container.ColumnStyles[0].Width != width)
            {
                tlp_Container.ColumnStyles[0].Width = width;
            }
            // The base call comes last so that docking and the table use the visibility and width
            // just set.
            base.OnLayout(e);
        }
    }
}
