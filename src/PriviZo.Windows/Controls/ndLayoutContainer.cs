/*
 * Places four panels and four small buttons in OnLayout, working from Padding, Panel1Width and the
 * current heights of Panel3 and PanelStatus. It draws the info title and the status texts itself.
 * Setters that change geometry call PerformLayout. Setters that change only drawn text invalidate
 * either the container, for the title, or PanelStatus, for the status texts. Clicks on the inner
 * buttons are raised again as Button1_Click through Button4_Click.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace PriviZo.Windows.Controls
{
    /// <summary>
    /// A module's working area: at the left Panel1 over Panel3 and a row of up to four small
    /// buttons, at the right Panel2, under an info title when shown, over the status panel.
    /// </summary>
    public class ndLayoutContainer : Control
    {
        public delegate void Button1_ClickEventHandler(object sender, EventArgs e);
        public delegate void Button2_ClickEventHandler(object sender, EventArgs e);
        public delegate void Button3_ClickEventHandler(object sender, EventArgs e);
        public delegate void Button4_ClickEventHandler(object sender, EventArgs e);

        /// <summary>
        /// Raised with the container as sender, not the inner Button.
        /// </summary>
        public event Button1_ClickEventHandler Button1_Click;
        public event Button2_ClickEventHandler Button2_Click;
        public event Button3_ClickEventHandler Button3_Click;
        public event Button4_ClickEventHandler Button4_Click;

        /// <summary>
        /// Height of the button row under Panel3. The buttons are sized 26 by 20 pixels from it.
        /// </summary>
        private const int ButtonBarHeight = 22;
        private const int InfoTitleHeight = 24;
        private readonly Button[] m_Buttons = new Button[4];
        /// <summary>
        /// Holds the requested visibility, kept apart from Button.Visible, which reads false
        /// whenever the container itself is hidden. OnLayout and the Button1 to Button4 getters
        /// read this array.
        /// </summary>
        private readonly bool[] m_ButtonVisible = { true, true, true, true };
        /// <summary>
        /// Width shared by Panel1, Panel3 and the button row. Panel2 and PanelStatus start 1 pixel
        /// to the right of it.
        /// </summary>
        private int m_Panel1Width = 200;
        private bool m_InfoPanelVisible;
        private string m_InfoTitle = "";
        private string m_StatusLeft = "";
        private string m_StatusRight = "";
        private Image m_StatusRightIcon;
        private bool m_StatusRightVisible;

        public ndLayoutContainer()
        {
            Panel1 = new Panel();
            Panel2 = new Panel();
            Panel3 = new Panel();
            PanelStatus = new Panel();
            // The status texts are painted in this handler on PanelStatus, not in the container's
            // OnPaint.
            PanelStatus.Paint += PanelStatus_Paint;
            for (int i = 0; i < m_Buttons.Length; i++)
            {
                m_Buttons[i] = new Button { FlatStyle = FlatStyle.Flat, Size = new Size(ButtonBarHeight + 4, ButtonBarHeight - 2) };
            }
            // All panels and buttons are direct children of the container, and OnLayout positions
            // them.
            this.Controls.AddRange(new Control[] { Panel1, Panel2, Panel3, PanelStatus });
            this.Controls.AddRange(m_Buttons);
            m_Buttons[0].Click += delegate(object sender, EventArgs e) { if (Button1_Click != null) Button1_Click(this, e); };
            m_Buttons[1].Click += delegate(object sender, EventArgs e) { if (Button2_Click != null) Button2_Click(this, e); };
            m_Buttons[2].Click += delegate(object sender, EventArgs e) { if (Button3_Click != null) Button3_Click(this, e); };
            m_Buttons[3].Click += delegate(object sender, EventArgs e) { if (Button4_Click != null) Button4_Click(this, e); };
            // ResizeRedraw repaints the info title band when the container is resized.
            this.SetStyle(ControlStyles.ResizeRedraw, true);
        }

        [Browsable(false)]
        public Panel Panel1 { get; private set; }

        [Browsable(false)]
        public Panel Panel2 { get; private set; }

        [Browsable(false)]
        public Panel Panel3 { get; private set; }

        [Browsable(false)]
        public Panel PanelStatus { get; private set; }

        public int Panel1Width
        {
            get { return m_Panel1Width; }
            // The relayout moves every panel and the buttons.
            set { m_Panel1Width = value; this.PerformLayout(); }
        }

        public bool Button1 { get { return m_ButtonVisible[0]; } set { SetButtonVisible(0, value); } }
        public bool Button2 { get { return m_ButtonVisible[1]; } set { SetButtonVisible(1, value); } }
        public bool Button3 { get { return m_ButtonVisible[2]; } set { SetButtonVisible(2, value); } }
        public bool Button4 { get { return m_ButtonVisible[3]; } set { SetButtonVisible(3, value); } }

        public bool Button1Enabled { get { return m_Buttons[0].Enabled; } set { m_Buttons[0].Enabled = value; } }
        public bool Button2Enabled { get { return m_Buttons[1].Enabled; } set { m_Buttons[1].Enabled = value; } }
        public bool Button3Enabled { get { return m_Buttons[2].Enabled; } set { m_Buttons[2].Enabled = value; } }
        public bool Button4Enabled { get { return m_Buttons[3].Enabled; } set { m_Buttons[3].Enabled = value; } }

        public bool InfoPanelVisible
        {
            get { return m_InfoPanelVisible; }
            set { m_InfoPanelVisible = value; this.PerformLayout(); this.Invalidate(); }
        }

        public string ndInfoTitle
        {
            get { return m_InfoTitle; }
            // Null becomes empty text. Only the container repaints, because the title is drawn in
            // its OnPaint.
            set { m_InfoTitle = value ?? ""; this.Invalidate(); }
        }

        public string ndStatusLeft
        {
            get { return m_StatusLeft; }
            set { m_StatusLeft = value ?? ""; PanelStatus.Invalidate(); }
        }

        public string ndStatusRight
        {
            get { return m_StatusRight; }
            set { m_StatusRight = value ?? ""; PanelStatus.Invalidate(); }
        }

        public Image ndStatusRightIcon
        {
            get { return m_StatusRightIcon; }
            set { m_StatusRightIcon = value; PanelStatus.Invalidate(); }
        }

        public bool ndStatusRightVisible
        {
            get { return m_StatusRightVisible; }
            set { m_StatusRightVisible = value; PanelStatus.Invalidate(); }
        }

        private void SetButtonVisible(int index, bool visible)
        {
            m_ButtonVisible[index] = visible;
            // Hidden buttons leave no gap, because OnLayout packs the visible buttons from the
            // left.
            m_Buttons[index].Visible = visible;
            this.PerformLayout();
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            // Example with no padding, a 600×400 container, Panel1Width 200, Panel3 100 high and
            // PanelStatus 30 high: the button row starts at y = 378, Panel3 spans y 278 to 378,
            // and Panel1 spans y 0 to 277. The buttons sit at x = 2, 30, 58 and 86. Panel2 runs
            // from x = 201 to 600 and from y 0 (24 with the title) to 370, and PanelStatus spans y
            // 370 to 400.
            Rectangle inner = Rectangle.FromLTRB(this.Padding.Left, this.Padding.Top, this.Width - this.Padding.Right, this.Height - this.Padding.Bottom);
            int barTop = inner.Bottom - ButtonBarHeight;
            // Panel3 and PanelStatus keep whatever height they already have; only their position
            // and width are set here.
            Panel3.Bounds = new Rectangle(inner.Left, barTop - Panel3.Height, m_Panel1Width, Panel3.Height);
            Panel1.Bounds = Rectangle.FromLTRB(inner.Left, inner.Top, inner.Left + m_Panel1Width, Panel3.Top - 1);
            int x = inner.Left + 2;
            for (int i = 0; i < m_Buttons.Length; i++)
            {
                if (m_ButtonVisible[i])
                {
                    m_Buttons[i].Location = new Point(x, barTop + 1);
                    x += m_Buttons[i].Width + 2;
                }
            }
            int right = inner.Left + m_Panel1Width + 1;
            // The info title takes the top 24 pixels of the right column only; Panel1 still starts
            // at the top.
            int top = inner.Top + (m_InfoPanelVisible ? InfoTitleHeight : 0);
            PanelStatus.Bounds = new Rectangle(right, inner.Bottom - PanelStatus.Height, inner.Right - right, PanelStatus.Height);
            Panel2.Bounds = Rectangle.FromLTRB(right, top, inner.Right, PanelStatus.Top);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (m_InfoPanelVisible)
            {
                // The title band spans Panel2's columns, so it follows Panel1Width through layout.
                Rectangle title = new Rectangle(Panel2.Left, this.Padding.Top, Panel2.Width, InfoTitleHeight);
                e.Graphics.FillRectangle(SystemBrushes.Control, title);
                TextRenderer.DrawText(e.Graphics, m_InfoTitle, this.Font, title, this.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            }
        }

        private void PanelStatus_Paint(object sender, PaintEventArgs e)
        {
            Rectangle bounds = PanelStatus.ClientRectangle;
            // Uses the container's Font and ForeColor, not those of PanelStatus.
            TextRenderer.DrawText(e.Graphics, m_StatusLeft, this.Font, bounds, this.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            if (m_StatusRightVisible)
            {
                Size text = TextRenderer.MeasureText(m_StatusRight, this.Font);
                // The right text sits 4 pixels in from the right edge, and its icon 2 pixels to
                // the left of the text, both centred vertically.
                int x = bounds.Right - text.Width - 4;
                TextRenderer.DrawText(e.Graphics, m_StatusRight, this.Font, new Point(x, (bounds.Height - text.Height) / 2), this.ForeColor);
                if (m_StatusRightIcon != null)
                {
                    e.Graphics.DrawImage(m_StatusRightIcon, x - m_StatusRightIcon.Width - 2, (bounds.Height - m_StatusRightIcon.Height) / 2);
                }
            }
        }
    }
}
