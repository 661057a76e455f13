using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;

namespace SymbianDevice.Forms
{
    /// <summary>
    /// The import screen's borderless skinned window. Its background, split, title and watermark
    /// images, moving by drag and painting are those of the framework's ndGuiForm (027), which it
    /// is; it adds the window's text, drawn in its title band.
    /// </summary>
    public partial class ndGuiForm : global::PriviZo.Windows.Forms.ndGuiForm
    {
        static ndGuiForm()
        {
            PriviZo.Startup();
        }

        /// <summary>
        /// Height of the title band at the top of the window, where the text is drawn.
        /// </summary>
        private const int TitleHeight = 32;

        /// <summary>
        /// 窗口标题文字的对齐方式
        /// </summary>
        [Category("PriviZo 属性"), Description("窗口标题文字的对齐方式")]
        public ContentAlignment FormTextAlign
        {
            get { return m_FormTextAlign; }
            set { m_FormTextAlign = value; this.Invalidate(); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            this.Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // ContentAlignment's bits: 0x007 top, 0x070 middle, 0x700 bottom; 0x111 left,
            // 0x222 center, 0x444 right.
            int align = (int)m_FormTextAlign;
            TextFormatFlags flags = TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis;
            if ((align & 0x222) != 0) flags |= TextFormatFlags.HorizontalCenter;
            else if ((align & 0x444) != 0) flags |= TextFormatFlags.Right;
            if ((align & 0x070) != 0) flags |= TextFormatFlags.VerticalCenter;
            else if ((align & 0x700) != 0) flags |= TextFormatFlags.Bottom;
            TextRenderer.DrawText(e.Graphics, this.Text, this.Font, new Rectangle(8, 0, this.ClientSize.Width - 16, TitleHeight), this.ForeColor, flags);
        }

        ContentAlignment m_FormTextAlign = ContentAlignment.MiddleLeft;
    }
}
