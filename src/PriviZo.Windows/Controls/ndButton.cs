/*
 * A PictureBox-based button that the control paints entirely itself. It draws the current
 * background image through m_Split, then an optional arrow at the right edge, an optional icon,
 * the text, and an optional caption below the text. Mouse handlers swap m_imgBackImage between the
 * leave, hover and down images, and SetBackImage falls back to the leave image whenever the chosen
 * image is null. Most setters store a value and repaint. The leave image and the two auto-size
 * switches also resize the control to the current background. The hover tooltip and the caption
 * painted on the button share one text, shown in one place or the other.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using PriviZo.Windows.Forms;

namespace PriviZo.Windows.Controls
{    
    [DefaultEvent("Click")]
    public partial class ndButton : PictureBox
    {               
        //用于设置窗口的方法，实现穿透鼠标效果
        private const int WS_EX_TRANSPARENT = 0x00000020;        

        //只创建一次字体和工具提示控件
        Font m_ToolTipFont;
        /// <summary>
        /// Created in the constructor. The ndToolTip and ndShowToolTipOnButton setters call it, so
        /// neither may be set before it exists.
        /// </summary>
        ToolTip m_ToolTipControl;

        #region<<< for button property >>>

        /// <summary>
        /// Shown while the pointer is away, and used as the fallback whenever the hover or down
        /// image is null.
        /// </summary>
        private Image m_imgMouseLeave = null;
        private Image m_imgMouseHover = null;
        private Image m_imgMouseDown  = null;        
        private string m_Text = "";
        private Color m_TextColor = Color.White;
        private ContentAlignment m_TextAlign = ContentAlignment.MiddleCenter;
        /// <summary>
        /// Drawn at the right edge only while m_ShowMoreIcon is true.
        /// </summary>
        private Image imgMore = null;
        private Image m_imgIcon = null;
        private ContentAlignment m_IconImageAlign = ContentAlignment.MiddleCenter;
        /// <summary>
        /// When true, the text area begins to the right of the icon. When false, the text may
        /// overlap the icon.
        /// </summary>
        private bool m_IconHoldPlace = true;
        private bool m_ShowMoreIcon = false;
        private string m_ToolTip = "";
        private Color m_ToolTipColor = Color.FromArgb(122,117,117);
        private bool m_ToolTipShowOnButton = false;
        /// <summary>
        /// The image painted now: one of the three state images, or null. DoAutoSize takes the
        /// control's size from it.
        /// </summary>
        private Image m_imgBackImage = null;
        private bool m_AutoSize = true;
        private ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);
        #endregion
        
        #region<<< Button BackImage >>>
        
        // 按钮显示的字符
        public string Text
        {
            // Shares m_Text with ndText, but unlike ndText this setter does not repaint.
            get { return m_Text; }
            set { m_Text = value; }
        }
        

        // 鼠标悬浮显示在按钮上的图片
        public Image ndImageMore
        {
            get { return imgMore; }
            // No repaint here; the new arrow image appears at the next paint.
            set
            {
                imgMore = value;
            }
        }

        #endregion

        [Description("背景图片的切割位置（Width1,Height1,Width2,Height2）")]
        [Category("PriviZo 属性")]
        public string ndSplit
        {
            set 
            {
                try
                {
                    // A null value makes Trim throw, and the catch swallows it. Blank or
                    // whitespace-only text skips the assignment. Anything the ndGuiSplitStructure
                    // constructor throws is swallowed as well. In each of these cases the current
                    // split stays.
                    if (value.Trim().Length != 0)
                    {
                        m_Split = new ndGuiSplitStructure(value);
                        this.Invalidate();
                    }
                }
                catch
                { }
            }
            get
            {
                return m_Split.GetString;
            }
        }

        /// <summary>
        /// 鼠标移开按钮显示的图片
        /// </summary>
        [Category("PriviZo 属性")]
        [Description("鼠标离开后显示的图片")]
        public Image ndImageMouseLeave
        {
            get
            {
                return m_imgMouseLeave;
            }
            set
            {
                m_imgMouseLeave = value;
                // The leave image also becomes the shown image, so setting it while hovered or
                // pressed replaces what is drawn until the next mouse event.
                m_imgBackImage = m_imgMouseLeave;
                // Only this state image resizes the control. The hover and down images are drawn
                // into the size set here.
                DoAutoSize();
                this.Invalidate();
            }
        }

        /// <summary>
        /// 鼠标移开到按钮上时按钮显示的图片
        /// </summary>
        [Category("PriviZo 属性")]
        [Description("鼠标移到按钮上时显示的图片")]
        public Image ndImageMouseHover
        {
            get
            {
                return m_imgMouseHover;
            }
            set
            {
                // No repaint here; the hover image is used from the next mouse move.
                m_imgMouseHover = value;
            }
        }

        /// <summary>
        /// 当按钮被按下后按钮显示的图片
        /// </summary>
        [Description("鼠标按下时显示的图片")]
        [Category("PriviZo 属性")]
        public Image ndImageMouseDown
        {
            get
            {
                return m_imgMouseDown;
            }

            set
            {
                m_imgMouseDown = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// 是否将大小设置为与背景图片相同
        /// </summary>
        [Browsable(true)]
        [Category("PriviZo 属性")]
        [Description("是否根据图片大小自动调整按钮大小")]
        public bool ndAutoSize
        {
            set
            {
                // Turning it on resizes at once. Turning it off keeps the present size, because
                // DoAutoSize then does nothing.
                m_AutoSize = value;
                DoAutoSize();
                this.Invalidate();
            }
            get
            { return m_AutoSize; }
        }
        /// <summary>
        /// 是否将大小设置为与背景图片相同
        /// </summary>
        [Category("PriviZo 属性")]
        [Browsable(true)]
        [Description("是否根据图片大小自动调整按钮大小")]
        public bool AutoSize
        {
            set
            {
                // Writes the same flag as ndAutoSize, so both names read and write one setting.
                m_AutoSize = value;
                DoAutoSize();
                this.Invalidate();
            }
            get
            { return m_AutoSize; }
        }

        /// <summary>
        /// 按钮上显示的字符串
        /// </summary>
        [Description("按钮文字")]
        [Category("PriviZo 属性")]
        public string ndText
        {
            get
            {
                return m_Text;
            }

            set
            {
                m_Text = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// 按钮上显示字符串的字体
        /// </summary>
        [Description("按钮文字字体")]
        [Category("PriviZo 属性")]
        [Browsable(true)]
        public Font ndTextFont
        {
            get
            {
                // Stores the control's own Font, which OnPaint uses to measure and draw the text.
                return this.Font;
            }
            set
            {
                this.Font = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// 显示按钮上字符串颜色
        /// </summary>
        [Description("按钮文字颜色")]
        [Category("PriviZo 属性")]
        public Color ndTextColor
        {
            get
            {
                return m_TextColor;
            }

            set
            {
                m_TextColor = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// 在按钮上的字符对齐
        /// </summary>
        [Description("按钮文字对齐方式")]
        [Category("PriviZo 属性")]
        public ContentAlignment ndTextAlign
        {
            get
            {
                return m_TextAlign;
            }

            set
            {
                m_TextAlign = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// 按钮上小图标的图片
        /// </summary>
        [Category("PriviZo 属性")]
        [Description("按钮上小图标的图片")]
        public Image ndIconImage
        {
            get
            {
                return m_imgIcon;
            }

            set
            {
                m_imgIcon = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// 按钮上小图标对齐方式
        /// </summary>
        [Description("按钮上小图标的对齐方式")]
        [Category("PriviZo 属性")]
        public ContentAlignment ndIconImageAlign
        {
            get
            {
                return m_IconImageAlign;
            }

            set
            {
                m_IconImageAlign = value;
                // Alignment matters only when an icon is drawn, so there is no repaint without
                // one.
                if (m_imgIcon != null)
                    this.Invalidate();
            }
        }

        /// <summary>
        /// 指示在按钮显示三角的空间上是否占用空间
        /// </summary>
        public bool ndIconHoldPlace
        {
            set
            {
                m_IconHoldPlace = value;
                if (m_imgIcon != null)
                    this.Invalidate();
            }
            get
            {
                return m_IconHoldPlace;
            }
        }

        /// <summary>
        /// 是否显示三角
        /// </summary>
        public bool ndIconMore
        {
            set
            {
                m_ShowMoreIcon = value;
                this.Invalidate();
                // Reassigns the flag to itself so that the ndAutoSize setter runs DoAutoSize
                // again.
                ndAutoSize = AutoSize;
            }
            get
            {
                return m_ShowMoreIcon;
            }
        }

        /// <summary>
        /// 按钮上显示的提示文本
        /// </summary>
        public string ndToolTip
        {
            set
            {
                // Equal values are skipped. While the caption is painted on the button, the hover
                // tooltip is set empty, so the text shows only once.
                if (value != m_ToolTip)
                {
                    m_ToolTip = value;
                    if (ndShowToolTipOnButton == false) m_ToolTipControl.SetToolTip(this, m_ToolTip);
                    else m_ToolTipControl.SetToolTip(this, "");
                }
            }
            get
            {
                return m_ToolTip;
            }
        }

        /// <summary>
        /// 显示在按钮上的提示文字颜色，仅在允许在按钮上显示提示文本的时候有效
        /// </summary>
        [Description("显示在按钮上的提示文字颜色，仅在允许在按钮上显示提示文本的时候有效")]
        [Category("PriviZo 属性")]
        public Color ndToolTipColor
        {
            set
            {
                if (value != m_ToolTipColor)
                {
                    m_ToolTipColor = value;
                    // This color is used only for the on-button caption, so a repaint happens only
                    // while the caption is shown.
                    if (ndShowToolTipOnButton) this.Invalidate();
                }
            }
            get
            {
                return m_ToolTipColor;
            }
        }
        /// <summary>
        /// 显示在按钮上的提示文字字体，仅在允许在按钮上显示提示文本的时候有效
        /// </summary>
        [Category("PriviZo 属性")]
        [Browsable(true)]
        [Description("显示在按钮上的提示文字字体，仅在允许在按钮上显示提示文本的时候有效")]
        public Font ndToolTipFont
        {
            set
            {
                m_ToolTipFont = value;
                if (this.ndShowToolTipOnButton) this.Invalidate();
            }
            get
            {
                return m_ToolTipFont;
            }
        }

        /// <summary>
        /// 标示是否允许在按钮上显示文字，为true允许在按钮上直接显示文本，false则不允许
        /// </summary>
        public bool ndShowToolTipOnButton
        {
            set
            {
                m_ToolTipShowOnButton = value;
                // Switching modes moves the text between the hover tooltip and the painted
                // caption.
                if (value) m_ToolTipControl.SetToolTip(this, "");
                else m_ToolTipControl.SetToolTip(this, m_ToolTip);
                this.Invalidate();
            }
            get
            {
                return m_ToolTipShowOnButton;
            }
        }

        public ndButton()
        {
            // UserPaint hands all drawing to OnPaint, and DoubleBuffer reduces flicker when the
            // state images swap.
            this.SetStyle(ControlStyles.UserPaint | ControlStyles.DoubleBuffer, true);

            // Clears the three state images. Setting the leave image also clears the shown
            // background image.
            ndImageMouseHover = null;
            ndImageMouseDown = null;
            ndImageMouseLeave = null;

            this.MouseDown += new MouseEventHandler(ndButton_MouseDown);
            this.MouseLeave += new EventHandler(ndButton_MouseLeave); 
            this.MouseMove += new MouseEventHandler(ndButton_MouseMove);           
            
            this.BackColor = Color.Transparent;
            // Auto-size starts off, so sizes set in the designer stay unless ndAutoSize is turned
            // on.
            ndAutoSize = false;
            // Replaces the all-zero split from the field initializer with the value 3 for each of
            // the four cut positions.
            ndSplit = "3,3,3,3";

            // The caption font is separate from the text font: the control's font family at 9
            // points, regular style.
            m_ToolTipFont = new Font(this.Font.FontFamily, 9, FontStyle.Regular);

            m_ToolTipControl = new ToolTip();

            // ndToolTip is still empty at this point, so the control is registered with an empty
            // tooltip.
            m_ToolTipControl.SetToolTip(this, ndToolTip);
        }

        protected override CreateParams CreateParams
        {
            get
            {
                CreateParams myCp = base.CreateParams;
                myCp.ExStyle |= WS_EX_TRANSPARENT; //设置窗口是可以穿透鼠标的
                return myCp;
            }
        }

        // 按图片大小调整按钮大小
        private void DoAutoSize()
        {
            // Needs both the flag and an image. With no background image, the size is left alone.
            if (m_AutoSize && m_imgBackImage != null)
            {
                this.Size = m_imgBackImage.Size;
            }
        }

        private void SetBackImage(Image image)
        {
            // A null state image falls back to the leave image. For example, a button given only a
            // leave image keeps showing it on hover and press instead of going blank.
            m_imgBackImage = image ?? m_imgMouseLeave;
            this.Invalidate();
        }

        private void ndButton_MouseDown(object sender, MouseEventArgs e)
        {
            // Only the left mouse button shows the pressed image.
            if (e.Button == MouseButtons.Left) SetBackImage(m_imgMouseDown);
        }

        private void ndButton_MouseMove(object sender, MouseEventArgs e)
        {
            // Only moves with no button held switch to hover, so dragging after a press keeps the
            // down image. Once the hover image is shown, the inequality check stops a repaint on
            // every further move.
            if (e.Button == MouseButtons.None && m_imgBackImage != m_imgMouseHover) SetBackImage(m_imgMouseHover);
        }

        private void ndButton_MouseLeave(object sender, EventArgs e)
        {
            SetBackImage(m_imgMouseLeave);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            // A release inside the client area returns to the hover image. A release outside,
            // after dragging away, returns to the leave image.
            SetBackImage(this.ClientRectangle.Contains(e.Location) ? m_imgMouseHover : m_imgMouseLeave);
            base.OnMouseUp(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Rectangle bounds = this.ClientRectangle;
            if (m_imgBackImage != null)
            {
                // The background is drawn first so that the arrow, icon and texts paint over it.
                m_Split.Draw(e.Graphics, m_imgBackImage, bounds);
            }
            if (m_ShowMoreIcon && imgMore != null)
            {
                // The arrow sits 3 pixels from the right edge and is centred vertically. For
                // example, with a 100-pixel-wide button and an 8-pixel-wide arrow, it is drawn at
                // x = 89, and the text area shrinks to 89 pixels wide.
                e.Graphics.DrawImage(imgMore, bounds.Right - imgMore.Width - 3, (bounds.Height - imgMore.Height) / 2, imgMore.Width, imgMore.Height);
                bounds.Width -= imgMore.Width + 3;
            }
            if (m_imgIcon != null)
            {
                // The icon is placed within whatever area the arrow leaves, by the same Align rule
                // the text uses.
                Rectangle icon = Align(new Rectangle(Point.Empty, m_imgIcon.Size), bounds, m_IconImageAlign);
                e.Graphics.DrawImage(m_imgIcon, icon);
                if (m_IconHoldPlace)
                {
                    // The text area starts 2 pixels right of the icon's right edge, whichever side
                    // the icon is aligned to.
                    bounds = Rectangle.FromLTRB(icon.Right + 2, bounds.Top, bounds.Right, bounds.Bottom);
                }
            }
            Size text = TextRenderer.MeasureText(m_Text, this.Font);
            // A disabled button draws its text in the system gray text color instead of
            // m_TextColor.
            TextRenderer.DrawText(e.Graphics, m_Text, this.Font, Align(new Rectangle(Point.Empty, text), bounds, m_TextAlign), this.Enabled ? m_TextColor : SystemColors.GrayText);
            if (m_ToolTipShowOnButton && m_ToolTip.Length > 0)
            {
                // The caption starts half a text line below the area's vertical centre. For a
                // 40-pixel-high area and 14-pixel text, it begins at bounds.Top + 27, then is
                // centred and wrapped within the height that remains.
                TextRenderer.DrawText(e.Graphics, m_ToolTip, m_ToolTipFont, Rectangle.FromLTRB(bounds.Left, bounds.Top + bounds.Height / 2 + text.Height / 2, bounds.Right, bounds.Bottom),
                    m_ToolTipColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.WordBreak);
            }
        }

        // 把区域按对齐方式放进外框
        private static Rectangle Align(Rectangle item, Rectangle bounds, ContentAlignment align)
        {
            int x = bounds.Left, y = bounds.Top;
            // Each ContentAlignment value is a single bit, so these masks test the column and the
            // row, with left and top as the defaults. For a 100×30 area and a 20×10 item,
            // MiddleCenter gives x = 40, y = 10, and BottomRight gives x = 80, y = 20. Integer
            // division drops odd half-pixels.
            if ((align & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0) x += (bounds.Width - item.Width) / 2;
            if ((align & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0) x = bounds.Right - item.Width;
            if ((align & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0) y += (bounds.Height - item.Height) / 2;
            if ((align & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0) y = bounds.Bottom - item.Height;
            return new Rectangle(new Point(x, y), item.Size);
        }
    }
}
