/*
 * Exercises the address book's contact edit and detail forms by calling their private event
 * handlers through reflection, then checking the forms' fields, the callbacks they raise and the
 * favourites file they write. Every test builds its form through Open, which loads contact 7, Ann
 * Lee, with mobile +100, so all assertions start from that contact. xUnit makes a new instance for
 * each test, so the constructor points XDG_CONFIG_HOME at a freshly emptied folder before every
 * test. The photo test answers a real file dialog by arming a handler before the click that opens
 * it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GDIControlLib.Controls;
using PriviZo.Functions.AddressBook;
using PriviZo.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    public class AddressBookTests
    {
        /// <summary>
        /// The forms take this in their constructors and read their texts from it. Sharing one file
        /// keeps the forms' strings in line with Wizards.LangFile.
        /// </summary>
        private readonly ResourceInterface resource = new ResourceInterface(Wizards.LangFile);
        /// <summary>
        /// The favorites path assumes the form's application data folder resolves to the config
        /// folder once XDG_CONFIG_HOME is set. Each check reads the file afresh through a new
        /// ContactFavoriteManager.
        /// </summary>
        private readonly string favorites;

        public AddressBookTests()
        {
            // The favourites file goes to the application data folder; each test starts with none.
            string config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestAddressBook");
            // Removing the whole folder clears favourites left by an earlier test. Without this,
            // the favourite test could not expect exactly one entry after its first click.
            if (Directory.Exists(config)) Directory.Delete(config, true);
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config);
            favorites = Path.Combine(config, "AddressBook", "ContactFavorites.xml");
        }

        /// <summary>
        /// Loads the same contact into any form that implements IContactView, shows it and pumps
        /// pending messages once. Work done on show or layout has then run before the test acts.
        /// The form is handed back so the caller can dispose it in a using block.
        /// </summary>
        private T Open<T>(T form) where T : Form, IContactView
        {
            // The id 7 and these three fields are what the assertions look for: the favourite's
            // name is first and last name joined ("Ann Lee"), and its value is the mobile number
            // +100.
            form.ShowContact(7, new Dictionary<string, string> { { "FirstName", "Ann" }, { "LastName", "Lee" }, { "Mobile", "+100" } });
            form.Show();
            Application.DoEvents();
            return form;
        }

        private static void Handler(Form form, string name, EventArgs e)
        {
            // Calls a private instance handler by name with a null sender and the given arguments.
            // If no method has that name, GetMethod returns null and the Invoke call throws, so a
            // renamed handler fails the test instead of passing silently.
            form.GetType().GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, e });
        }

        [Fact]
        public void FavoriteButtonMarksAndUnmarksTheContactInTheFavoritesFile()
        {
            using (ContactEditForm form = Open(new ContactEditForm(resource)))
            {
                // Left button, one click, at (5,5) inside the button. The same arguments serve for
                // both down and up, so the press and release count as a click on the button.
                MouseEventArgs click = new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0);
                Handler(form, "ndBtnFavorite_MouseDown", click);
                Handler(form, "ndBtnFavorite_MouseUp", click);
                ContactFavorite favorite = new ContactFavoriteManager(favorites).Load().Single();
                // The stored favourite holds the contact id, the joined name, the field's label
                // and value, and property 3 for the mobile field, in the order of the array.
                Assert.Equal(new object[] { 7, "Ann Lee", "Mobile", "+100", 3 }, new object[] { favorite.ABIdentifier, favorite.Name, favorite.Label, favorite.Value, favorite.Property });
                Assert.Equal("★", Wizards.Field<FadeButton>(form, "ndBtnFavorite").ndText);

                // Moving off the button before letting it go changes nothing.
                Handler(form, "ndBtnFavorite_MouseDown", click);
                // The move to x=90 with the left button held is taken to leave the button's
                // bounds. Assert.Single below then shows the release that follows did not toggle
                // the entry.
                Handler(form, "ndBtnFavorite_MouseMove", new MouseEventArgs(MouseButtons.Left, 0, 90, 5, 0));
                Handler(form, "ndBtnFavorite_MouseUp", click);
                Assert.Single(new ContactFavoriteManager(favorites).Load());

                // A second clean click toggles the favourite off: the file is left with no entries
                // and the button shows the hollow star again.
                Handler(form, "ndBtnFavorite_MouseDown", click);
                Handler(form, "ndBtnFavorite_MouseUp", click);
                Assert.Empty(new ContactFavoriteManager(favorites).Load());
                Assert.Equal("☆", Wizards.Field<FadeButton>(form, "ndBtnFavorite").ndText);
            }
        }

        [Fact]
        public void CancelledBeginEditKeepsTheFieldOtherwiseTheChangeIsMadeAndReported()
        {
            using (ContactEditForm form = Open(new ContactEditForm(resource)))
            {
                // Records both callbacks in the order they fire, so the final assertion checks
                // sequence as well as count.
                List<string> calls = new List<string>();
                // The lambda captures this local, so setting it to false later changes the
                // callback's answer without subscribing again.
                bool cancel = true;
                // The sender is the edited box, already holding its new text. Setting e.Cancel
                // tells the form to drop the edit.
                form.BeginEditCallback = (sender, e) => { calls.Add("begin " + ((Control)sender).Text); e.Cancel = cancel; };
                form.DataSourceChangedCallback = (sender, e) => calls.Add("changed " + ((Control)sender).Text);
                TextBox firstName = Wizards.Field<TextBox>(form, "txtFirstName");
                // Each field's label stands in the first column, in its box's row.
                TableLayoutPanel table = Wizards.Field<TableLayoutPanel>(form, "tableLayoutPanel1");
                Func<string, TableLayoutPanelCellPosition> cell = name => table.GetPositionFromControl(Wizards.Field<Control>(form, name));
                // Each label maps to its row when it sits in column 0 and to -1 otherwise. A label
                // in the wrong column, or in a row other than its box's, makes the two arrays
                // differ.
                Assert.Equal(new[] { cell("txtFirstName").Row, cell("txtLastName").Row, cell("txtCompany").Row },
                    new[] { cell("lblFirstName"), cell("lblLastName"), cell("lblCompany") }.Select(c => c.Column == 0 ? c.Row : -1));

                // First round: the callback cancels, so Enter must put "Ann" back into the box and
                // end the edit.
                firstName.Text = "Bob";
                Assert.True(form.IsEditing);
                Handler(form, "ContactEditForm_KeyDown", new KeyEventArgs(Keys.Enter));
                Assert.Equal("Ann", firstName.Text);
                Assert.False(form.IsEditing);

                // Second round: the callback accepts, so the same text stays and a change is
                // reported.
                cancel = false;
                firstName.Text = "Bob";
                Handler(form, "ContactEditForm_KeyDown", new KeyEventArgs(Keys.Enter));
                Assert.Equal("Bob", firstName.Text);
                // The cancelled begin produces no change report; only the accepted begin is
                // followed by "changed".
                Assert.Equal(new[] { "begin Bob", "begin Bob", "changed Bob" }, calls);

                // Escape drops an edit without asking.
                firstName.Text = "Carl";
                Handler(form, "ContactEditForm_KeyDown", new KeyEventArgs(Keys.Escape));
                Assert.Equal("Bob", firstName.Text);
                // The count stays at 3, so Escape raised neither the begin nor the change
                // callback.
                Assert.Equal(3, calls.Count);
            }
        }

        [Fact]
        public void NumberIconSendsAMessageToTheNumber()
        {
            using (ContactEditForm form = Open(new ContactEditForm(resource)))
            {
                string number = null;
                // The callback captures the number it is given, so the assertion can read it after
                // the click.
                form.SendSmsCallback = n => number = n;
                // Clicks the extra button inside the mobile row. The form must pass that row's
                // value, +100, to SendSmsCallback.
                Wizards.Click(Wizards.Field<FadeButton>(Wizards.Field<ContactItem>(form, "itemMobile"), "ndBtnEx"));
                Assert.Equal("+100", number);
            }
        }

        [Fact]
        public void DetailFormAddsFieldsAndNumbersAndLabelsAndDeletesNumbersAsChangesOfTheContact()
        {
            using (ContactDetailEditForm form = Open(new ContactDetailEditForm(resource)))
            {
                List<string> changed = new List<string>();
                // Each report records the row's label key and text at the moment the form raises
                // it, so later relabelling cannot change earlier entries.
                form.DataSourceChangedCallback = (sender, e) => changed.Add(((ContactItem)sender).BtnLabelKey + " " + ((ContactItem)sender).Text);
                List<ToolStripItem> fields = Wizards.Field<ContextMenuStrip>(form, "AddFieldMenu").Items.Cast<ToolStripItem>().ToList();
                Label nickName = Wizards.Field<Label>(form, "lblNickName");
                Assert.False(nickName.Visible);
                // The menu item tagged NickName must make the hidden nickname label visible.
                Handler(form, "AddFieldMenu_ItemClicked", new ToolStripItemClickedEventArgs(fields.Single(i => (string)i.Tag == "NickName")));
                Assert.True(nickName.Visible);

                // The last menu item is expected to add a number row. The test then requires
                // exactly one ContactItem in the numbers panel.
                Handler(form, "AddFieldMenu_ItemClicked", new ToolStripItemClickedEventArgs(fields.Last()));
                FlowLayoutPanel numbers = Wizards.Field<FlowLayoutPanel>(form, "flp_Container");
                ContactItem number = numbers.Controls.OfType<ContactItem>().Single();
                number.Text = "+300";
                // Enter commits the typed number. The first report shows that a new row starts
                // with the MOBILE label.
                Handler(form, "ContactDetailEditForm_KeyDown", new KeyEventArgs(Keys.Enter));
                Wizards.Click(Wizards.Field<FadeButton>(number, "ndBtnLabel"));
                // Picks the label menu item whose tag is the Work key. Single fails if there is
                // none, or more than one.
                ToolStripItem work = Wizards.Field<ContextMenuStrip>(form, "LabelSelectionMenu").Items.Cast<ToolStripItem>().Single(i => (string)i.Tag == LableKeyType.Work);
                Handler(form, "LabelSelectionMenu_ItemClicked", new ToolStripItemClickedEventArgs(work));
                // The row's visible label text is lower case while its key, as reported, is upper
                // case.
                Assert.Equal("work", number.BtnLabelText);
                Wizards.Click(Wizards.Field<FadeButton>(number, "ndBtnDelete"));
                Assert.Empty(numbers.Controls);
                // Three reports in order: committing +300 as MOBILE, relabelling it to WORK, and
                // deleting the row, which is reported with its last label and number.
                Assert.Equal(new[] { "MOBILE +300", "WORK +300", "WORK +300" }, changed);
            }
        }

        [Fact]
        public void AddedPhotoFromAPictureFileIsShown()
        {
            string picture = Path.Combine(Path.GetTempPath(), "contact-photo.png");
            // An 8x6 bitmap cleared to red lets the shown image be checked by its size and by one
            // pixel inside it.
            using (Bitmap red = new Bitmap(8, 6))
            {
                using (Graphics g = Graphics.FromImage(red)) g.Clear(Color.Red);
                red.Save(picture);
            }
            using (ContactEditForm form = Open(new ContactEditForm(resource)))
            {
                // Armed before the click because the dialog opens modally inside the handler, and
                // the handler does not return until the dialog is answered.
                ChooseInFileDialog(picture);
                Handler(form, "btn_addImage_Click", EventArgs.Empty);
                Image photo = Wizards.Field<PictureBox>(form, "ndPbox_Photo").Image;
                Assert.NotNull(photo);
                Assert.Equal(new Size(8, 6), photo.Size);
                // Pixel (3,3) lies inside the 8x6 image. Comparing ToArgb values avoids Color
                // equality, which also compares names.
                Assert.Equal(Color.Red.ToArgb(), ((Bitmap)photo).GetPixel(3, 3).ToArgb());
            }
        }

        /// <summary>Types the file's name into the file dialog when it opens, and opens it.</summary>
        private static void ChooseInFileDialog(string file)
        {
            // Mono's dialog starts in its last folder, else the desktop, and stops on a message box where that is missing.
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory));
            // The answer runs on the window whose name is DialogForm once it opens.
            Wizards.CloseWhenOpen("DialogForm", dialog =>
            {
                // The name goes into the first editable drop-down combo found anywhere in the
                // dialog, searching nested controls through All.
                All(dialog).OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = file;
                // Clicking the dialog's accept button opens the typed file, as pressing Enter
                // would.
                dialog.AcceptButton.PerformClick();
            });
        }

        private static IEnumerable<Control> All(Control parent)
        {
            // Walks the tree depth first: each child, then all of that child's descendants,
            // recursively. The parent itself is left out, and a control with no children yields
            // nothing.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));
        }
    }
}
