/*
 * Picks m_imgChecked or m_imgUnCheck according to Checked and draws it through m_Split over the
 * whole client area. Changing either image or the split repaints the control.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using PriviZo.Windows.Forms;

namespace PriviZo.Windows.Controls
{
    /// <summary>
    /// A check box drawn as one of two images, by its state, cut at ndSplit; without the
    /// state's image it is a plain check box.
    /// </summary>
    public class ndCheckBox : CheckBox
    {
        private Image m_imgChecked;
        private Image m_imgUnCheck;
        private ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);

        [Category("PriviZo 属性")]
        [Description("选中时显示的图片")]
        public Image ndCheckedImage
        {
            get { return m_imgChecked; }
            set { m_imgChecked = value; this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        [Description("未选中时显示的图片")]
        public Image ndUnCheckImage
        {
            get { return m_imgUnCheck; }
            set { m_imgUnCheck = value; this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        [Description("背景图片的切割位置（Width1,Height1,Width2,Height2）")]
        public string ndSplit
        {
            get { return m_Split.GetString; }
            // Unlike ndButton.ndSplit, the value goes straight to ndGuiSplitStructure with no try,
            // so anything its constructor throws reaches the caller.
            set { m_Split = new ndGuiSplitStructure(value); this.Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Image image = this.Checked ? m_imgChecked : m_imgUnCheck;
            if (image == null)
            {
                base.OnPaint(e);
                return;
            }
            // Only the background is painted before the image, so neither the standard box glyph
            // nor Text appears while an image is set.
            base.OnPaintBackground(e);
            m_Split.Draw(e.Graphics, image, this.ClientRectangle);
        }
    }
}
