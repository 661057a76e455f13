using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    /// <summary>Drives a modal export wizard from a timer while its ShowDialog runs.</summary>
    internal static class Wizards
    {
        public static string LangFile
        {
            get { return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language.txt"); }
        }

        public static T Field<T>(object form, string name)
        {
            return (T)form.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(form);
        }

        public static void Click(Control control)
        {
            typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(control, new object[] { EventArgs.Empty });
        }

        /// <summary>
        /// Closes the first dialog of the given type name that opens (a message box is
        /// "MessageBoxForm"), or lets before answer it, and hands back its text; for a test whose
        /// next call shows it modally.
        /// </summary>
        public static Func<string> CloseWhenOpen(string typeName, Action<Form> before = null)
        {
            string text = null;
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                Form form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.GetType().Name == typeName && f.Visible);
                if (form == null) return;
                timer.Dispose();
                FieldInfo message = form.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
                text = message != null ? (string)message.GetValue(form) : string.Join("\n", form.Controls.Cast<Control>().Select(c => c.Text));
                if (before != null) before(form);
                else form.Close();
            };
            timer.Start();
            return () => text;
        }

        /// <summary>Clicks the form's button if its page is visible and the button enabled.</summary>
        public static bool ClickOn(Form form, string page, string button)
        {
            Control target = Field<Control>(form, button);
            if (!Field<Control>(form, page).Visible || !target.Enabled) return false;
            Click(target);
            return true;
        }

        /// <summary>
        /// While a TForm is shown (by a later call, modally), tries the steps in turn on a timer,
        /// each until it returns true; closes the form if they take over 20 s. Hands back the form.
        /// </summary>
        public static Func<TForm> Drive<TForm>(params Func<TForm, bool>[] steps) where TForm : Form
        {
            TForm shown = null;
            int next = 0, ticks = 0;
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                TForm form = Application.OpenForms.OfType<TForm>().FirstOrDefault();
                if (form == null || !form.Visible) return;
                shown = form;
                if (++ticks > 200) form.Close();
                else if (steps[next](form)) next++;
                if (next == steps.Length || ticks > 200) timer.Dispose();
            };
            timer.Start();
            return () => shown;
        }

        /// <summary>
        /// Shows the wizard: it must open on its connect page; then the phone is plugged in, the
        /// wizard must reach its item page, and Cancel closes it. Returns what ShowDialog gave.
        /// </summary>
        public static DialogResult ConnectThenCancel<TForm>(Func<DialogResult> show, string connectPage, string itemPage, string cancelButton, string phone) where TForm : Form
        {
            bool sawConnect = false, sawItems = false;
            int ticks = 0;
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                TForm form = Application.OpenForms.OfType<TForm>().FirstOrDefault();
                if (form == null || !form.Visible) return;
                if (++ticks > 100)
                {
                    timer.Stop();
                    form.Close();
                }
                else if (!sawConnect)
                {
                    sawConnect = Field<Control>(form, connectPage).Visible;
                    Assert.False(Field<Control>(form, itemPage).Visible);
                    if (sawConnect) Devices.Plug(phone);
                }
                else if (Field<Control>(form, itemPage).Visible)
                {
                    sawItems = true;
                    timer.Stop();
                    Click(Field<Control>(form, cancelButton));
                }
            };
            timer.Start();
            DialogResult result = show();
            timer.Dispose();
            Assert.True(sawConnect, "the wizard did not open on its connect page");
            Assert.True(sawItems, "the wizard did not reach its item page");
            return result;
        }
    }
}
