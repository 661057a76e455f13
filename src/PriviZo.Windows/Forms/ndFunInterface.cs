using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using PriviZo.Mobile.iPhone;

namespace PriviZo.Windows.Forms
{
    /// <summary>
    /// A function module's entry: the host finds it in the module's DLL, shows it as a tile and
    /// opens its form through ShowForm.
    /// </summary>
    public abstract class ndFunInterface
    {
        protected iPhoneInterface ndMobile;
        protected ResourceInterface ndResource;
        private Form m_form;

        protected abstract Type TargetForm { get; }

        public abstract Image FunctionIcon { get; }

        /// <summary>Language key of the tooltip.</summary>
        public abstract string FunctionInfo { get; }

        /// <summary>Language key of the tile's text.</summary>
        public abstract string FunctionText { get; }

        public abstract string[] DependDlls { get; }

        public abstract bool Model { get; }

        public abstract bool SingleInstance { get; }

        public abstract bool CheckiPhoneConnected { get; }

        /// <summary>
        /// Opens the form as the entry's properties say: refused with a message while the iPhone it
        /// needs is not connected, brought to the front when single-instance and open, otherwise
        /// created with (ndMobile, ndResource) and shown modal or not. Returns the form, or null.
        /// </summary>
        public Form ShowForm()
        {
            if (CheckiPhoneConnected && !ndMobile.IsConnected)
            {
                MessageBox.Show(ndResource.Language.GetString("Common.Message.ConnectiPhone"), ndResource.Language.GetString(FunctionText));
                return null;
            }
            if (SingleInstance && m_form != null && !m_form.IsDisposed)
            {
                m_form.Activate();
                return m_form;
            }
            m_form = (Form)Activator.CreateInstance(TargetForm, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { ndMobile, ndResource }, null);
            if (Model)
            {
                m_form.ShowDialog();
            }
            else
            {
                m_form.Show();
            }
            return m_form;
        }
    }
}
