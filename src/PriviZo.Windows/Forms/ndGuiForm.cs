/*
 * A skinned window base: it paints a background image through a split structure sized to the
 * client area, then draws optional title and watermark images on top, and lets the user move the
 * window by dragging it with the left mouse button. Mouse down stores the grab point, mouse move
 * shifts Location by the cursor's offset from that point, and mouse up ends the drag.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace PriviZo.Windows.Forms
{
    public partial class ndGuiForm : Form
    {
        /// <summary>
        /// Cursor position in client coordinates at the moment the left button went down.
        /// </summary>
        private Point m_MousePoint = new Point(0, 0);
        private bool m_MouseDown = false;

        private Image m_GuiBackground = null;
        private Image m_GuiTitlemark = null;
        private Image m_GuiWatermark = null;
        private ndGuiSplitStructure m_Split = new ndGuiSplitStructure(0, 0, 0, 0);
        Point m_GuiTitlemarkLocation = new Point(0, 0);
        Point m_GuiWatermarkLocation = new Point(0, 0);

        /// <summary>
        /// Setting any of the three images does not invalidate, so a change shows only at the next
        /// repaint.
        /// </summary>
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
        /// <summary>
        /// Blank text is ignored, and text the split structure can't parse is swallowed, so the
        /// previous split stays in effect.
        /// </summary>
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
                        // Repaints so the background is drawn again with the new cut positions.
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
        /// <summary>
        /// Repaints the whole form because the background is laid out against the full client
        /// rectangle.
        /// </summary>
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

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button == MouseButtons.Left)
            {
                m_MouseDown = true;
                m_MousePoint = e.Location;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (m_MouseDown)
            {
                // Grabbed at (10,5) with the cursor now at (15,9), the form moves by (5,4), which
                // puts the grab point back under the cursor.
                this.Location = new Point(this.Left + e.X - m_MousePoint.X, this.Top + e.Y - m_MousePoint.Y);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            // Cleared on release of any button.
            m_MouseDown = false;
        }
        #endregion

        /// <summary>
        /// Draws the background first and the two overlay images on top of it, then calls base so
        /// Paint handlers draw over all of them.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            if (m_GuiBackground != null)
            {
                m_Split.Draw(e.Graphics, m_GuiBackground, this.ClientRectangle);
            }
            if (m_GuiTitlemark != null)
            {
                // Drawn at the image's own size and not scaled.
                e.Graphics.DrawImage(m_GuiTitlemark, new Rectangle(m_GuiTitlemarkLocation, m_GuiTitlemark.Size));
            }
            if (m_GuiWatermark != null)
            {
                e.Graphics.DrawImage(m_GuiWatermark, new Rectangle(m_GuiWatermarkLocation, m_GuiWatermark.Size));
            }
            base.OnPaint(e);
        }
    }
}
