using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using GDIControlLib.Controls;
using PriviZo.Windows.Forms;

namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// What the two contact views share: the contact shown, as values by field name, and the
    /// fields that show them (a TextBox or ComboBox, or a ContactItem for a number), edited one at
    /// a time; its photo and its favourite mark.
    /// </summary>
    internal class ContactPresenter
    {
        private readonly List<Control> fields = new List<Control>();
        private readonly Dictionary<string, string> values = new Dictionary<string, string>();
        private readonly ResourceInterface ndResource;
        private readonly Action<bool> setEditing;
        private readonly Func<BeginEditDelegate> beginEdit;
        private readonly Func<DataSourceChangedDelegate> changed;
        private readonly Func<SendSMSDelegate> sendSms;
        private Control editing;

        /// <summary>
        /// The view's language, how it keeps its editing flag, and its three callbacks as they are
        /// when called.
        /// </summary>
        internal ContactPresenter(ResourceInterface ndResource, Action<bool> setEditing, Func<BeginEditDelegate> beginEdit, Func<DataSourceChangedDelegate> changed, Func<SendSMSDelegate> sendSms)
        {
            this.ndResource = ndResource;
            this.setEditing = setEditing;
            this.beginEdit = beginEdit;
            this.changed = changed;
            this.sendSms = sendSms;
        }

        internal int ContactId { get; private set; }

        internal string Text(string key)
        {
            return ndResource.Language.GetString(key);
        }

        /// <summary>
        /// Adds a field under its name (kept as its Tag); its caption, if any, shows the language
        /// text AddressBook.Label.name.
        /// </summary>
        internal void Add(string name, Control field, Label caption)
        {
            field.Tag = name;
            fields.Add(field);
            values[name] = string.Empty;
            if (caption != null)
            {
                caption.Text = Text("AddressBook.Label." + name);
            }
            ContactItem item = field as ContactItem;
            if (item != null)
            {
                item.TextChanged += Field_TextChanged;
                item.BtnExText = Text("AddressBook.Button.Sms");
                item.BtnExClick += delegate { if (sendSms() != null) sendSms()(item.Text); };
            }
            else
            {
                field.TextChanged += Field_TextChanged;
            }
            field.Leave += delegate { EndEdit(true); };
        }

        /// <summary>
        /// Enter ends the edit of a field and keeps it, Escape drops it.
        /// </summary>
        internal void KeyDown(KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape)
            {
                EndEdit(e.KeyCode == Keys.Enter);
                e.SuppressKeyPress = true;
            }
        }

        internal void Remove(Control field)
        {
            if (field == editing)
            {
                editing = null;
                setEditing(false);
            }
            fields.Remove(field);
            values.Remove((string)field.Tag);
        }

        internal string this[string name]
        {
            get { return values[name]; }
        }

        private static string TextOf(Control field)
        {
            ContactItem item = field as ContactItem;
            return item != null ? item.Text : field.Text;
        }

        private static void SetText(Control field, string text)
        {
            ContactItem item = field as ContactItem;
            if (item != null) item.Text = text;
            else field.Text = text;
        }

        /// <summary>Shows the contact's values; a field it has no value for is empty.</summary>
        internal void Show(int contactId, IDictionary<string, string> contact)
        {
            editing = null;
            setEditing(false);
            ContactId = contactId;
            foreach (Control field in fields)
            {
                string value;
                contact.TryGetValue((string)field.Tag, out value);
                values[(string)field.Tag] = value ?? string.Empty;
                SetText(field, values[(string)field.Tag]);
            }
        }

        /// <summary>A field whose text is no longer the contact's value is being edited.</summary>
        private void Field_TextChanged(object sender, EventArgs e)
        {
            Control field = (Control)sender;
            if (TextOf(field) == values[(string)field.Tag] || field == editing)
            {
                return;
            }
            EndEdit(true);
            editing = field;
            setEditing(true);
        }

        /// <summary>
        /// Ends the edit of the field being edited: keep puts its text into the contact, unless
        /// BeginEditCallback cancels, and DataSourceChangedCallback follows; otherwise, or when
        /// cancelled, the field shows the contact's value again.
        /// </summary>
        internal void EndEdit(bool keep)
        {
            Control field = editing;
            if (field == null)
            {
                return;
            }
            editing = null;
            setEditing(false);
            string name = (string)field.Tag;
            if (keep && Change(field, delegate { values[name] = TextOf(field); }))
            {
                return;
            }
            SetText(field, values[name]);
        }

        /// <summary>
        /// Asks BeginEditCallback before a change of the contact; makes it and tells
        /// DataSourceChangedCallback unless cancelled. Returns whether it was made.
        /// </summary>
        internal bool Change(object field, Action change)
        {
            DataSourceChangingEventArgs e = new DataSourceChangingEventArgs();
            if (beginEdit() != null)
            {
                beginEdit()(field, e);
            }
            if (e.Cancel)
            {
                return false;
            }
            change();
            if (changed() != null)
            {
                changed()(field, EventArgs.Empty);
            }
            return true;
        }

        /// <summary>Lets the user choose a picture file and shows it as the contact's photo.</summary>
        internal void ChoosePhoto(PictureBox photo)
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                dialog.Filter = Text("AddressBook.Filter.Picture") + "|*.jpg;*.jpeg;*.png;*.bmp;*.gif";
                if (dialog.ShowDialog() != DialogResult.OK)
                {
                    return;
                }
                Image image;
                // A copy, so that the file is not held open.
                using (Image file = Image.FromFile(dialog.FileName))
                {
                    image = new Bitmap(file);
                }
                if (!Change(photo, delegate { photo.Image = image; }))
                {
                    image.Dispose();
                }
            }
        }

        internal void ShowFavorite(ContactFavoriteManager favorites, FadeButton button)
        {
            bool favorite = favorites.IsFavorite(ContactId);
            button.ndText = Text(favorite ? "AddressBook.Button.Favorited" : "AddressBook.Button.Favorite");
            button.ndToolTip = Text(favorite ? "AddressBook.Tip.RemoveFavorite" : "AddressBook.Tip.AddFavorite");
        }

        /// <summary>
        /// Marks the contact as a favourite, by its name and first number, or takes the mark away.
        /// </summary>
        internal void ToggleFavorite(ContactFavoriteManager favorites, FadeButton button)
        {
            if (favorites.IsFavorite(ContactId))
            {
                favorites.Remove(ContactId);
            }
            else
            {
                ContactItem number = (ContactItem)fields.Find(f => f is ContactItem && TextOf(f).Length > 0);
                ContactFavorite favorite = new ContactFavorite();
                favorite.ABIdentifier = ContactId;
                favorite.Name = (values["FirstName"] + " " + values["LastName"]).Trim();
                if (number != null)
                {
                    bool free = !string.IsNullOrEmpty(number.BtnLabelKey);
                    favorite.Property = number.TypeId;
                    favorite.Label = free ? number.BtnLabelKey : (string)number.Tag;
                    favorite.LabelText = free ? number.BtnLabelText : Text("AddressBook.Label." + number.Tag);
                    favorite.Value = number.Text;
                }
                favorites.Add(favorite);
            }
            ShowFavorite(favorites, button);
        }
    }
}
