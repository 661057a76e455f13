using System;
using System.Drawing;
using System.Windows.Forms;

namespace PriviZo.Windows.Forms
{
    /// <summary>
    /// Base of the function modules' forms. A subclass sets ndResource after its constructor, so
    /// its controls, skin and texts are set up when the form loads.
    /// </summary>
    public class ndGuiBaseForm : ndGuiForm
    {
        private Padding m_BackgroundSpliter = Padding.Empty;
        private readonly ndFormControlBox m_FormControlBox = new ndFormControlBox();

        public ResourceInterface ndResource { get; protected set; }

        /// <summary>
        /// The bands of the background: the title takes the top one, the form's buttons the bottom one.
        /// </summary>
        public Padding BackgroundSpliter
        {
            get { return m_BackgroundSpliter; }
            set { m_BackgroundSpliter = value; this.Invalidate(); }
        }

        /// <summary>The close and minimize boxes drawn at the right of the title band.</summary>
        public ndFormControlBox FormControlBox
        {
            get { return m_FormControlBox; }
        }

        protected virtual void SetSkinInterface()
        {
        }

        public virtual bool IsUseable()
        {
            return true;
        }

        // The skin's images are missing art: panels get the title colour, buttons keep their plain look.
        protected void SetTitlePanelSkin(Panel panel)
        {
            panel.BackColor = Color.FromArgb(226, 234, 241);
        }

        protected void SetTitleButtonSkin(Control button)
        {
        }

        protected void SetBottomButtonSkin(Control button)
        {
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            InitControls();
            if (this.IsDisposed || this.Disposing)
            {
                return;
            }
            SetSkinInterface();
            SetInterface();
            // The title-bar buttons of the borderless form, found by name.
            foreach (Control control in this.Controls)
            {
                if (control.Name == "btn_close" || control.Name == "btn_exit")
                {
                    control.Click += delegate { this.Close(); };
                }
                else if (control.Name == "btn_minimize")
                {
                    control.Click += delegate { this.WindowState = FormWindowState.Minimized; };
                }
            }
        }

        private Rectangle CloseBoxBounds
        {
            get
            {
                Size size = this.ControlBox ? m_FormControlBox.CloseBoxSize : Size.Empty;
                return new Rectangle(this.ClientSize.Width - size.Width - 6, 1, size.Width, size.Height);
            }
        }

        private Rectangle MinimizeBoxBounds
        {
            get
            {
                Size size = this.ControlBox && this.MinimizeBox ? m_FormControlBox.MinimizeBoxSize : Size.Empty;
                return new Rectangle(CloseBoxBounds.Left - size.Width, 1, size.Width, size.Height);
            }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            this.Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (CloseBoxBounds.Width > 0)
            {
                ControlPaint.DrawCaptionButton(e.Graphics, CloseBoxBounds, CaptionButton.Close, ButtonState.Flat);
            }
            if (MinimizeBoxBounds.Width > 0)
            {
                ControlPaint.DrawCaptionButton(e.Graphics, MinimizeBoxBounds, CaptionButton.Minimize, ButtonState.Flat);
            }
            if (m_BackgroundSpliter.Top > 0)
            {
                Rectangle title = Rectangle.FromLTRB(m_BackgroundSpliter.Left, 0, MinimizeBoxBounds.Left, m_BackgroundSpliter.Top);
                using (Font font = new Font(this.Font, FontStyle.Bold))
                {
                    TextRenderer.DrawText(e.Graphics, this.Text, font, title, this.ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                }
                ControlPaint.DrawBorder(e.Graphics, this.ClientRectangle, Color.Gray, ButtonBorderStyle.Solid);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (CloseBoxBounds.Contains(e.Location))
            {
                this.Close();
            }
            else if (MinimizeBoxBounds.Contains(e.Location))
            {
                this.WindowState = FormWindowState.Minimized;
            }
        }
    }

    /// <summary>The sizes of the close and minimize boxes; an empty size draws no box.</summary>
    public class ndFormControlBox
    {
        public Size CloseBoxSize { get; set; }

        public Size MinimizeBoxSize { get; set; }
    }
}
