using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Security;
using SymbianDevice.Forms;

namespace SymbianDevice.Forms
{
    [DefaultEvent("Click")]
    public partial class ndButton : PictureBox
    {
        private const int WS_EX_TRANSPARENT = 0x00000020;

        public ndButton()
        {
            //鼠标按下后不会消除背景
            SetStyle(ControlStyles.UserPaint | ControlStyles.DoubleBuffer, true);
            // The three state images start out null until the designer or the caller assigns them.
            this.ndImageMouseHover = null;
            this.ndImageMouseDown = null;
            this.ndImageMouseLeave = null;
            this.BackColor = Color.Transparent;
            this.ndAutoSize = false;
            // Default cut of three pixels from each edge. This sets the ndSplit auto-property,
            // which is stored apart from m_Split, so m_Split stays at zero.
            this.ndSplit = "3,3,3,3";
            // The tooltip font takes the control's font family as it is at construction, fixed at
            // 9 points in regular style; a later Font change does not update it.
            m_ToolTipFont = new Font(this.Font.FontFamily, 9f, FontStyle.Regular);

            m_ToolTipControl = new ToolTip();

            
            // SetToolTip stores the text passed at this moment, and ndToolTip is still null here.
            // A later assignment to the ndToolTip property does not reach this ToolTip.
            m_ToolTipControl.SetToolTip(this, this.ndToolTip);

            // The hover, press and leave looks are driven by these three handlers, so the order of
            // events they receive decides which image shows.
            this.MouseDown += new MouseEventHandler(ndButton_MouseDown);

            this.MouseLeave += new EventHandler(ndButton_MouseLeave);

            this.MouseMove += new MouseEventHandler(ndButton_MouseMove);
        }

        /// <summary>
        /// PriviZo.Startup() runs once, before the first button is created or any static member is
        /// used.
        /// </summary>
        static ndButton()
        {
            PriviZo.Startup();
        }

        /// <summary>
        /// 按钮文字
        /// </summary>
        public String Text { get; set; }

        /// <summary>
        /// 显示在左边的更多图标，当ndIconMore打开时有效
        /// </summary>
        public Image ndImageMore { get; set; }

        /// <summary>
        /// 背景图片的切割位置（Width1,Height1,Width2,Height2）
        /// </summary>
        [Category("PriviZo 属性"), Description("背景图片的切割位置（Width1,Height1,Width2,Height2）")]
        public string ndSplit { get; set; }

        /// <summary>
        /// 鼠标离开后显示的图片
        /// </summary>
        [Category("PriviZo 属性"), Description("鼠标离开后显示的图片")]
        public Image ndImageMouseLeave { get; set; }

        /// <summary>
        /// 鼠标移到按钮上时显示的图片
        /// </summary>
        [Category("PriviZo 属性"), Description("鼠标移到按钮上时显示的图片")]
        public Image ndImageMouseHover { get; set; }

        /// <summary>
        /// 鼠标按下时显示的图片
        /// </summary>
        [Category("PriviZo 属性"), Description("鼠标按下时显示的图片")]
        public Image ndImageMouseDown { get; set; }

        /// <summary>
        /// 是否根据图片大小自动调整按钮大小
        /// </summary>
        [Category("PriviZo 属性"), Browsable(true), Description("是否根据图片大小自动调整按钮大小")]
        public bool ndAutoSize { get; set; }

        /// <summary>
        /// 是否根据图片大小自动调整按钮大小
        /// </summary>
        [Category("PriviZo 属性"), Browsable(true), Description("是否根据图片大小自动调整按钮大小")]
        new public bool AutoSize { get; set; }

        /// <summary>
        /// 按钮文字
        /// </summary>
        [Category("PriviZo 属性"), Description("按钮文字")]
        public String ndText { get; set; }

        /// <summary>
        /// 按钮文字字体
        /// </summary>
        [Category("PriviZo 属性"), Browsable(true), Description("按钮文字字体")]
        public Font ndTextFont { get; set; }

        /// <summary>
        /// 按钮文字颜色
        /// </summary>
        [Category("PriviZo 属性"), Description("按钮文字颜色")]
        public Color ndTextColor { get; set; }

        /// <summary>
        /// 按钮文字对齐方式
        /// </summary>
        [Category("PriviZo 属性"), Description("按钮文字对齐方式")]
        public ContentAlignment ndTextAlign { get; set; }

        /// <summary>
        /// 按钮上小图标的图片
        /// </summary>
        [Category("PriviZo 属性"), Description("按钮上小图标的图片")]
        public Image ndIconImage { get; set; }

        /// <summary>
        /// 按钮上小图标的对齐方式
        /// </summary>
        [Category("PriviZo 属性"), Description("按钮上小图标的对齐方式")]
        public ContentAlignment ndIconImageAlign { get; set; }

        /// <summary>
        /// 是否保留小图标位置，当此属性为真并且小图标不存在，就留出小图标的位置
        /// </summary>
        public bool ndIconHoldPlace { get; set; }

        /// <summary>
        /// 是否显示更多图标
        /// </summary>
        public bool ndIconMore { get; set; }

        /// <summary>
        /// 提示文字
        /// </summary>
        public String ndToolTip { get; set; }

        /// <summary>
        /// 显示在按钮上的提示文字颜色，仅在允许在按钮上显示提示文本的时候有效
        /// </summary>
        [Category("PriviZo 属性"), Description("显示在按钮上的提示文字颜色，仅在允许在按钮上显示提示文本的时候有效")]
        public Color ndToolTipColor { get; set; }

        /// <summary>
        /// 显示在按钮上的提示文字字体，仅在允许在按钮上显示提示文本的时候有效
        /// </summary>
        [Category("PriviZo 属性"), Description("显示在按钮上的提示文字字体，仅在允许在按钮上显示提示文本的时候有效"), Browsable(true)]
        public Font ndToolTipFont { get; set; }

        /// <summary>
        /// 是否在按钮上显示提示文本
        /// </summary>
        public bool ndShowToolTipOnButton { get; set; }

        private Font m_ToolTipFont;

        private ToolTip m_ToolTipControl;

        private Image m_imgMouseLeave = null;

        private Image m_imgMouseHover = null;

        private Image m_imgMouseDown = null;

        private String m_Text = "";

        private Color m_TextColor = Color.White;

        private ContentAlignment m_TextAlign = ContentAlignment.MiddleCenter;

        private Image imgMore = null;

        private Image m_imgIcon = null;

        private ContentAlignment m_IconImageAlign = ContentAlignment.MiddleCenter;

        private bool m_IconHoldPlace = true;

        private bool m_ShowMoreIcon = false;

        private string m_ToolTip = "";

        /// <summary>
        /// Default tooltip text color, a grey of RGB 122, 117, 117.
        /// </summary>
        private Color m_ToolTipColor = Color.FromArgb(122, 117, 117);

        private bool m_ToolTipShowOnButton = false;

        private Image m_imgBackImage = null;

        private bool m_AutoSize = true;

        private ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);
    }
}
