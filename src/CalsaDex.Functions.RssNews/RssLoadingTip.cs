/*
 * A small notice form that shows a message with an optional red alert line under it. It starts
 * off-screen at (-2000, -2000). Reload slides it up into the bottom-right corner. SetText fills
 * the labels and pumps pending messages so the text paints, and it can close the form after a
 * blocking wait.
 */
namespace CalsaDex.Functions.RssNews
{
    using PriviZo.Windows.Forms;
    using System.ComponentModel;
    using System.Drawing;
    using System.Threading;
    using System.Windows.Forms;
    using GDIControlLib.Controls;

    public class RssLoadingTip : ndGuiBaseForm
    {
        private IContainer components;
        private RoundPanel roundPanel1;
        private Label lblAlert;
        private Label lblText;

        #region WastIDE
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(RssLoadingTip));
            roundPanel1 = new RoundPanel();
            lblAlert = new Label();
            lblText = new Label();
            roundPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // roundPanel1
            // 
            roundPanel1.Controls.Add(lblAlert);
            roundPanel1.Controls.Add(lblText);
            roundPanel1.Location = new Point(11, 51);
            roundPanel1.Name = "roundPanel1";
            roundPanel1.Radius = 8;
            roundPanel1.Size = new Size(272, 118);
            roundPanel1.TabIndex = 0;
            // 
            // lblAlert
            // 
            lblAlert.BackColor = Color.Transparent;
            lblAlert.ForeColor = Color.Red;
            lblAlert.Location = new Point(3, 98);
            lblAlert.Name = "lblAlert";
            lblAlert.Size = new Size(266, 20);
            lblAlert.TabIndex = 56;
            // 
            // lblText
            // 
            lblText.BackColor = Color.Transparent;
            lblText.ForeColor = Color.Black;
            lblText.Location = new Point(0, 11);
            lblText.Name = "lblText";
            lblText.Size = new Size(269, 87);
            lblText.TabIndex = 55;
            // 
            // RssLoadingTip
            // 
            AutoScaleMode = AutoScaleMode.None;
            BackgroundImageLayout = ImageLayout.None;
            BackgroundSpliter = new Padding(10, 52, 10, 43);
            ClientSize = new Size(293, 191);
            ControlBox = false;
            Controls.Add(roundPanel1);
            FormControlBox.CloseBoxSize = new Size(36, 20);
            FormControlBox.MinimizeBoxSize = new Size(35, 20);
            Icon = ((Icon)(resources.GetObject("$this.Icon")));
            Location = new Point(-2000, -2000);
            MinimizeBox = false;
            MinimumSize = new Size(160, 115);
            Name = "RssLoadingTip";
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.Manual;
            Text = "LoadingTip";
            roundPanel1.ResumeLayout(false);
            ResumeLayout(false);

        }
        #endregion

        /// <summary>
        /// ndResource is assigned before InitializeComponent runs, so it is already set when the
        /// designer code builds the controls.
        /// </summary>
        public RssLoadingTip(ResourceInterface iResource)
        {
            this.ndResource = iResource;
            InitializeComponent();
        }

        protected override void InitControls()
        {
            base.InitControls();
        }

        protected override void SetInterface()
        {
            base.SetInterface();
        }

        /// <summary>
        /// Returns false unconditionally; the members in the region below likewise return fixed
        /// values and hold no state.
        /// </summary>
        public override bool IsUseable()
        {
            return false;
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
        }

        #region IFunction 成员

        public Image FunctionIcon
        {
            get
            {
                return null;
            }
        }

        public string FunctionInfo
        {
            get
            {
                return "";
            }
        }

        public string FunctionText
        {
            get
            {
                return "";
            }
        }

        public bool Model
        {
            get
            {
                return false;
            }
        }

        public bool SingleInstance
        {
            get
            {
                return true;
            }
        }

        public bool CheckiPhoneConnected
        {
            get
            {
                return true;
            }
        }

        #endregion

        public void SetText(string text, int miliSecond)
        {
            SetText(text, miliSecond, "");
        }
        /// <summary>
        /// Runs on the calling UI thread. Refresh and DoEvents make the new text paint before any
        /// wait. A nonzero miliSecond blocks the thread with Thread.Sleep, so the form cannot
        /// repaint or respond meanwhile, and then closes it. Zero leaves the form open with the
        /// text shown.
        /// </summary>
        public void SetText(string text, int miliSecond, string AlertTest)
        {
            lblAlert.Text = AlertTest;
            lblText.Text = text;
            lblText.Refresh();
            Application.DoEvents();
            if (miliSecond != 0)
            {
                Thread.Sleep(miliSecond);
                Application.DoEvents();
                this.Close();
            }
        }

        public void Reload()
        {
            this.ShowInTaskbar = false;
            this.TopMost = true;
            // Places the form 5 pixels in from the right edge of the first screen's working area,
            // with its top at that area's bottom, so it starts just out of view below it.
            this.Location = new Point(Screen.AllScreens[0].WorkingArea.Width - this.Width - 5, Screen.AllScreens[0].WorkingArea.Height);
            this.Show();
            // Moves up 5 pixels every 10 ms until the form fits inside the working area. With a
            // 1040-pixel-high area and the 191-pixel form, Top goes 1040, 1035, … 850, 845 and
            // stops after 39 steps, about 390 ms. The loop measures the screen the form is on,
            // while the start position uses the first screen.
            while (this.Top > Screen.GetWorkingArea(this).Height - this.Height)
            {
                this.Top -= 5;
                Thread.Sleep(10);
                Application.DoEvents();
            }
        }
    }
}
