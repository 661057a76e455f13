using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;

namespace SymbianDevice.Forms
{
    public partial class ndGuiForm : Form
    {
        /// <summary>
        /// InitializeComponent has to run first so the designer-built controls exist before
        /// anything else touches them.
        /// </summary>
        public ndGuiForm()
        {
            InitializeComponent();
        }

        static ndGuiForm()
        {
            PriviZo.Startup();
        }

        /// <summary>
        /// 窗口背景图片
        /// </summary>
        public Image ndGuiBackground
        {
            get { return m_GuiBackground; }
            set { m_GuiBackground = value; }
        }

        /// <summary>
        /// 窗口页头图标
        /// </summary>
        public Image ndGuiTitlemark
        {
            get { return m_GuiTitlemark; }
            set { m_GuiTitlemark = value; }
        }

        /// <summary>
        /// 窗口背景水印
        /// </summary>
        public Image ndGuiWatermark
        {
            get { return m_GuiWatermark; }
            set { m_GuiWatermark = value; }
        }

        /// <summary>
        /// 背景图片的切割位置（Width1,Height1,Width2,Height2）
        /// </summary>
        [Category("PriviZo 属性"), Description("背景图片的切割位置（Width1,Height1,Width2,Height2）")]
        public string ndSplit
        {
            // The string is parsed on set and rebuilt on get. A value that does not give four
            // integers, such as "3,3", stores zeros, so reading it back returns "0,0,0,0".
            get { return m_Split.GetString; }
            set { m_Split = new ndGuiSplitStructure(value); }
        }

        /// <summary>
        /// 页头图标位置。仅在设置了ndGuiTitlemark属性的Image后有效
        /// </summary>
        public Point ndGuiTitlemarkLocation
        {
            get { return m_GuiTitlemarkLocation; }
            set { m_GuiTitlemarkLocation = value; }
        }

        /// <summary>
        /// 水印位置。仅在设置了ndGuiWatermark属性的Image后有效
        /// </summary>
        public Point ndGuiWatermarkLocation
        {
            get { return m_GuiWatermarkLocation; }
            set { m_GuiWatermarkLocation = value; }
        }

        /// <summary>
        /// Invalidating the whole form on every resize makes the skinned background repaint at the
        /// new size instead of keeping stale areas.
        /// </summary>
        private void MainForm_Resize(object sender, EventArgs e)
        {
            this.Invalidate();
        }

        /// <summary>
        /// Empty hook for subclasses to override.
        /// </summary>
        protected virtual void InitControls()
        {

        }

        protected virtual void SetInterface()
        {

        }

        Point m_MousePoint = new Point(0, 0);

        bool m_MouseDown = false;

        Image m_GuiBackground = null;

        Image m_GuiTitlemark = null;

        Image m_GuiWatermark = null;

        /// <summary>
        /// All zeros is also what the string constructor of ndGuiSplitStructure falls back to on
        /// bad input.
        /// </summary>
        ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);

        Point m_GuiTitlemarkLocation = new Point(0, 0);

        Point m_GuiWatermarkLocation = new Point(0, 0);
    }
}
