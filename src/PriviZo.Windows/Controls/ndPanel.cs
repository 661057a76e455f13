using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using PriviZo.Windows.Forms;

namespace PriviZo.Windows.Controls
{
    /// <summary>A panel with a background image, stretched in nine pieces cut at ndSplit or drawn at its size.</summary>
    public class ndPanel : Panel
    {
        public enum ndSizeMode
        {
            Normal,
            Stretch
        }

        private Image m_imgBackground;
        private ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);
        private ndSizeMode m_SizeMode = ndSizeMode.Stretch;

        public ndPanel()
        {
            this.SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        [Category("PriviZo 属性")]
        public Image ndBackgroundImage
        {
            get { return m_imgBackground; }
            set { m_imgBackground = value; this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        [Description("背景图片的切割位置（Width1,Height1,Width2,Height2）")]
        public string ndSplit
        {
            get { return m_Split.GetString; }
            set { m_Split = new ndGuiSplitStructure(value); this.Invalidate(); }
        }

        [Category("PriviZo 属性")]
        public ndSizeMode SizeMode
        {
            get { return m_SizeMode; }
            set { m_SizeMode = value; this.Invalidate(); }
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            base.OnPaintBackground(e);
            if (m_imgBackground == null)
            {
                return;
            }
            if (m_SizeMode == ndSizeMode.Stretch)
            {
                m_Split.Draw(e.Graphics, m_imgBackground, this.ClientRectangle);
            }
            else
            {
                e.Graphics.DrawImage(m_imgBackground, 0, 0, m_imgBackground.Width, m_imgBackground.Height);
            }
        }
    }
}
