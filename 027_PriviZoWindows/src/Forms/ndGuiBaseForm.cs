using System;
using System.Windows.Forms;

namespace PriviZo.Windows.Forms
{
    /// <summary>
    /// Base of the function modules' forms. A subclass sets ndResource after its constructor, so
    /// its controls, skin and texts are set up when the form loads.
    /// </summary>
    public class ndGuiBaseForm : ndGuiForm
    {
        protected ResourceInterface ndResource;

        protected virtual void SetSkinInterface()
        {
        }

        public virtual bool IsUseable()
        {
            return true;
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
    }
}
