using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using PriviZo.Functions.AddressBook;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Forms;

namespace OpenScreen
{
    /// <summary>
    /// Does the part of the missing opener of a screen and no more: creates the one
    /// iPhoneInterface and ResourceInterface as the main window does and shows the screen named on
    /// the command line.
    /// </summary>
    internal static class Program
    {
        private static readonly Dictionary<string, Func<iPhoneInterface, ResourceInterface, Form>> Screens = new Dictionary<string, Func<iPhoneInterface, ResourceInterface, Form>>
        {
            { "RssNews", (iphone, resource) => new CalsaDex.Functions.RssNews.RssNews(iphone, resource) },
            { "ContactEdit", (iphone, resource) => Sample(new ContactEditForm(resource) { BeginEditCallback = BeginEdit, DataSourceChangedCallback = Changed, SendSmsCallback = SendSms }) },
            { "ContactDetailEdit", (iphone, resource) => Sample(new ContactDetailEditForm(resource) { BeginEditCallback = BeginEdit, DataSourceChangedCallback = Changed, SendSmsCallback = SendSms }) },
            // A plug-in of Dlls/ (its .dll.config maps ConnAPI beside it), given the sample export folder.
            { "SymbianImportForm", (iphone, resource) => (Form)Activator.CreateInstance(
                System.Reflection.Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dlls", "SymbianDevice.dll")).GetType("SymbianDevice.SymbianImportForm"),
                Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "stubs", "SampleExport"), resource.Language.CurrentLanguage.LangFile) },
        };

        [STAThread]
        private static int Main(string[] args)
        {
            Func<iPhoneInterface, ResourceInterface, Form> screen;
            if (args.Length != 1 || !Screens.TryGetValue(args[0], out screen))
            {
                Console.Error.WriteLine("usage: OpenScreen.exe NAME, NAME one of: " + string.Join(", ", Screens.Keys));
                return 2;
            }
            ResourceInterface resource = new ResourceInterface(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language.txt"));
            iPhoneInterface iphone = new iPhoneInterface();
            Application.Run(screen(iphone, resource));
            return 0;
        }

        // The address book screens (019) show one sample contact; the handlers say what they get:
        // the edit asks whether to go on (No cancels it), the change and the number go to the console.
        private static readonly Dictionary<string, string> SampleContact = new Dictionary<string, string>
        {
            { "FirstName", "Ann" }, { "LastName", "Lee" }, { "Company", "Example Ltd" }, { "Mobile", "+100" },
            { "WorkTel", "+200" }, { "Remark", "met at the fair" }, { "NickName", "Annie" }, { "JobTitle", "Engineer" },
            { "Ring", "Default" },
        };

        private static Form Sample(IContactView view)
        {
            view.ShowContact(1, SampleContact);
            return (Form)view;
        }

        private static void Changed(object sender, EventArgs e)
        {
            Console.WriteLine("changed: " + Describe(sender));
        }

        private static void SendSms(string number)
        {
            Console.WriteLine("send a message to " + number);
        }

        private static void BeginEdit(object sender, DataSourceChangingEventArgs e)
        {
            e.Cancel = MessageBox.Show("Change " + Describe(sender) + "?", "BeginEditCallback", MessageBoxButtons.YesNo) == DialogResult.No;
        }

        /// <summary>The field's name and what it shows.</summary>
        private static string Describe(object sender)
        {
            Control field = (Control)sender;
            ContactItem item = sender as ContactItem;
            return (field.Tag ?? field.Name) + " = " + (item != null ? item.BtnLabelKey + " " + item.Text : field is PictureBox ? "(the picture)" : field.Text);
        }
    }
}
