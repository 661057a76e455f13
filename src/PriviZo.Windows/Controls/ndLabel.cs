/*
 * A Label whose OnPaint draws everything itself. It draws an optional icon, centred vertically at
 * the left or right edge, then the text in the space that remains. When ndShadow is on, a gray
 * copy of the text one pixel down and right is drawn beneath it. Each icon and shadow setting
 * repaints when set.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace PriviZo.Windows.Controls
{
    /// <summary>
    /// A label that may show an icon beside its text and a shadow under it.
    /// </summary>
    public class ndLabel : Label
    {
        private bool m_AutoSize;
        private bool m_HideImage;
        private Image m_imgIcon;
        private ContentAlignment m_IconImageAlign = ContentAlignment.MiddleLeft;
        private bool m_Shadow;

        [Category("PriviZo 属性")]
        public bool ndAutoSize
        {
            get { return m_AutoSize; }
            // Also sets Label.AutoSize, whose own sizing knows nothing of ndIconImage.
            set { m_AutoSize = value; this.AutoSize = value; }
        }

        [Category("PriviZo 属性")]
        public bool ndHideImage
        {
            get { return m_HideImage; }
            // Hiding the icon also gives its space back to the text.
            set { m_HideImage = value; this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        public Image ndIconImage
        {
            get { return m_imgIcon; }
            set { m_imgIcon = value; this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        public ContentAlignment ndIconImageAlign
        {
            get { return m_IconImageAlign; }
            set { m_IconImageAlign = value; this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        public bool ndShadow
        {
            get { return m_Shadow; }
            set { m_Shadow = value; this.Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Rectangle bounds = this.ClientRectangle;
            if (m_imgIcon != null && !m_HideImage)
            {
                // The icon is always centred vertically. Only the horizontal part of
                // ndIconImageAlign is read, and any value that is not a right alignment places the
                // icon at the left.
                int y = (bounds.Height - m_imgIcon.Height) / 2;
                bool right = (m_IconImageAlign & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0;
                e.Graphics.DrawImage(m_imgIcon, right ? bounds.Right - m_imgIcon.Width : bounds.Left, y, m_imgIcon.Width, m_imgIcon.Height);
                // The text area loses the icon's width plus 2 pixels. For example, a 16-pixel icon
                // at the left of a 100-pixel label leaves the text from x = 18 to x = 100.
                bounds = right ? Rectangle.FromLTRB(bounds.Left, bounds.Top, bounds.Right - m_imgIcon.Width - 2, bounds.Bottom)
                               : Rectangle.FromLTRB(bounds.Left + m_imgIcon.Width + 2, bounds.Top, bounds.Right, bounds.Bottom);
            }
            // Maps TextAlign's column and row onto TextRenderer flags, left and top by default,
            // with word wrapping.
            TextFormatFlags flags = TextFormatFlags.WordBreak |
                ((this.TextAlign & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0 ? TextFormatFlags.HorizontalCenter :
                 (this.TextAlign & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0 ? TextFormatFlags.Right : TextFormatFlags.Left) |
                ((this.TextAlign & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0 ? TextFormatFlags.VerticalCenter :
                 (this.TextAlign & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0 ? TextFormatFlags.Bottom : TextFormatFlags.Top);
            if (m_Shadow)
            {
                Rectangle shadow = bounds;
                // The shadow is drawn first, one pixel right and down, so the main text paints
                // over it.
                shadow.Offset(1, 1);
                TextRenderer.DrawText(e.Graphics, this.Text, this.Font, shadow, Color.FromArgb(160, 160, 160), flags);
            }
            // A disabled label draws in the system gray text color.
            TextRenderer.DrawText(e.Graphics, this.Text, this.Font, bounds, this.Enabled ? this.ForeColor : SystemColors.GrayText, flags);
        }
    }
}
