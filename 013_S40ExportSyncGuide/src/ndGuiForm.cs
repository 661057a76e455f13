using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace S40ExportSyncGuide
{
    public partial class ndGuiForm : Form
    {
        private Point m_MousePoint = new Point(0, 0);
        private bool m_MouseDown = false;

        private Image m_GuiBackground = null;
        private Image m_GuiTitlemark = null;
        private Image m_GuiWatermark = null;
        private ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);
        Point m_GuiTitlemarkLocation = new Point(0, 0);
        Point m_GuiWatermarkLocation = new Point(0, 0);

        public Image ndGuiBackground
        {
            get { return m_GuiBackground; }
            set { m_GuiBackground = value; }
        }
        public Image ndGuiTitlemark
        {
            get { return m_GuiTitlemark; }
            set { m_GuiTitlemark = value; }
        }
        public Image ndGuiWatermark
        {
            get { return m_GuiWatermark; }
            set { m_GuiWatermark = value; }
        }
        [Description("背景图片的切割位置（Width1,Height1,Width2,Height2）")]
        [Category("PriviZo 属性")]
        public string ndSplit
        {
            set 
            {
                try
                {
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
        public Point ndGuiTitlemarkLocation
        {
            get { return m_GuiTitlemarkLocation; }
            set { m_GuiTitlemarkLocation = value; }
        }
        public Point ndGuiWatermarkLocation
        {
            get { return m_GuiWatermarkLocation; }
            set { m_GuiWatermarkLocation = value; }
        }

        public ndGuiForm()
        {
            InitializeComponent();
        }
        private void MainForm_Resize(object sender, EventArgs e)
        {
            this.Invalidate();
        }

        protected virtual void InitControls()
        {
        }

        protected virtual void SetInterface()
        { 
        }

        #region<<< Move Form >>>
       
        private bool isDrag = false;

        private Rectangle theRectangle = new Rectangle(0, 0, 0, 0);

        private Point startPoint = new Point(0, 0) ;

        
        #endregion
    }
}
