/*
 * A WinForms UserControl that shows one theme through a PictureBox, a TextBox, a Label, a Panel
 * and a CheckBox. Several properties forward straight to the PictureBox or the CheckBox, so those
 * values live in the child controls and not in fields. The colours, focus flag, theme name and key
 * are kept in fields of their own. An integer state code is moved through changeState. Three
 * events with their own delegate types are exposed for label edits, picture clicks and check
 * changes.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using PriviZo.Functions.AddIn;
namespace PriviZo.Functions.Theme
{
    public partial class ndThemeItem : UserControl
    {
        /// <summary>
        /// Each delegate takes its own event-args type, so a handler for one event cannot be
        /// attached to another.
        /// </summary>
        public delegate void LabelEditEventHandler(object sender, ndLabelEditedEventArgs e);
        public delegate void PictureClickEventHandler(object sender, ndPictureClickEventArgs e);
        public delegate void CheckedChangedEventHandler(object sender, ndCheckedChangedEventArgs e);

        public event LabelEditEventHandler LabelEdited;
        public event PictureClickEventHandler PictureClick;
        public event CheckedChangedEventHandler CheckedChanged;

        #region 成员字段
        private IContainer components;
        
        private PictureBox picImage;
        private TextBox txtLable;
        private Label lblLabel;
        private Panel panel1;
        private CheckBox chkImage;
        /// <summary>
        /// Protected, so derived controls can read or replace the background image directly.
        /// </summary>
        protected Image imgBackImage;
        #endregion

        #region 属性

        /// <summary>
        /// Reads and writes picImage.BorderStyle directly, so the value changes as soon as it is
        /// set, with no stored copy.
        /// </summary>
        public BorderStyle PicBorderStyle
        {
            get 
            {
                return picImage.BorderStyle;
            }
            set 
            {
                picImage.BorderStyle = value;
            }
        }
        public PictureBoxSizeMode SizeMode
        {
            get 
            {
                return picImage.SizeMode;
            }
            set 
            {
                picImage.SizeMode = value;
            }
        }

        /// <summary>
        /// A Color field defaults to Color.Empty, so the hover colour is empty until
        /// MouseEnterColor is assigned.
        /// </summary>
        Color mouserEnterColor;
        /// <summary>
        /// 鼠标移过时的背景色
        /// </summary>
        public Color MouseEnterColor 
        {
            get 
            {
                return mouserEnterColor;
            }
            set 
            {
                mouserEnterColor = value;
            }
        }
        /// <summary>
        /// Also Color.Empty until SelectedColor is set.
        /// </summary>
        Color selectColor;
        /// <summary>
        /// 鼠标选择时的背景色
        /// </summary>
        public Color SelectedColor
        {
            get 
            {
                return selectColor;
            }
            set 
            {
                selectColor = value;
            }
        }


        bool isOnFocus;
        /// <summary>
        /// Has no setter, so outside code can only read the focus flag.
        /// </summary>
        public bool IsOnFocus
        {
            get 
            {
                return isOnFocus;
            }
        }
        /// <summary>
        /// Returns the very Image object held by picImage, not a copy.
        /// </summary>
        public Image PictureImage
        {
            get 
            {
                return picImage.Image;
            }
            set 
            {
                picImage.Image = value;
            }

        }

        /// <summary>
        /// 勾选框的状态
        /// </summary>
        public bool Checked
        {
            // Reads the CheckBox, so a tick made by the user in the control shows up here at once.
            get 
            {
                return chkImage.Checked;
            }
            set
            {
                chkImage.Checked = value;
            }
        }
        private int currentState;//状态：0，normal;1,mouseenter;2,onfocus;3,changing;4...
        #endregion

        #region 方法

        #region 设置状态
        /// <summary>
        /// Enters the editing state by passing code 3 to changeState, the code that the
        /// currentState note lists for changing.
        /// </summary>
        public void BegionEdit()
        {
            changeState(3);
        }
        #endregion


        #region MainForm_Resize
        /// <summary>
        /// Invalidate marks the whole control for repainting, so the next paint uses the new size.
        /// </summary>
        private void MainForm_Resize(object sender, EventArgs e)
        {

            this.Invalidate();
        }
        #endregion

        #endregion
        /// <summary>
        /// ThemeName has no setter, so only code inside this class can set themeName.
        /// </summary>
        string themeName;
        /// <summary>
        /// 主题名称
        /// </summary>
        public string ThemeName 
        {
            get 
            {
                return themeName;
            }
        }

        /// <summary>
        /// Holds a path relative to the batch folder, not a full path, so it has to be joined with
        /// that folder before use.
        /// </summary>
        string themeKey;
        /// <summary>
        /// 主题关键字——因为批量制作主题时一般都要放在一个指定的文件夹中，所以这里
        /// 主题关键字即指要制作的主题在此文件夹中的相对位置
        /// </summary>
        public string ThemeKey
        {
            get 
            {
                return themeKey;
            }
            set 
            {
                themeKey = value;
            }
        }
    }
}
