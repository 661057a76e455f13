/*
 * Shows a small dialog for a channel name and a feed address, and on OK checks them and either
 * adds a new entry to the shared channel collection or rewrites an existing one through
 * BookedChannelManage. The constructor picks the mode. The edit overload stores the channel and
 * sets IsEdit, which InitControls uses to fill the boxes, SetInterface uses to pick the window
 * title, and btnOK_Click uses to choose between the add and edit paths. Checks run in a fixed
 * order: empty name, then address pattern, then duplicate title. The first failure shows a message
 * box and returns, leaving the form open for correction.
 */
namespace CalsaDex.Functions.RssNews
{
    using PriviZo.Windows.Forms;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using CalsaDex.Functions.RssNews.RssUtility;
    using System.Text.RegularExpressions;
    using PriviZo.Windows.Controls;
    using GDIControlLib.Controls;

    /// <summary>
    /// Dialog that adds a new feed or edits an existing one; the constructor chosen decides the
    /// mode, and DialogResult is OK only after the channel collection has been changed.
    /// </summary>
    public class AddRssChannel : ndGuiBaseForm
    {
        private IContainer components;
        private RoundPanel roundPanel1;
        private ndLabel ndLabel2;
        private ndLabel ndLabel1;
        private TextBox txtRssLink;
        private TextBox txtChannelName;
        private FadeButton btnOK;
        private FadeButton btn_exit;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(AddRssChannel));
            roundPanel1 = new RoundPanel();
            ndLabel2 = new ndLabel();
            ndLabel1 = new ndLabel();
            txtRssLink = new TextBox();
            txtChannelName = new TextBox();
            btnOK = new FadeButton();
            btn_exit = new FadeButton();
            roundPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // roundPanel1
            // 
            roundPanel1.Controls.Add(ndLabel2);
            roundPanel1.Controls.Add(ndLabel1);
            roundPanel1.Controls.Add(txtRssLink);
            roundPanel1.Controls.Add(txtChannelName);
            roundPanel1.Location = new Point(12, 54);
            roundPanel1.Name = "roundPanel1";
            roundPanel1.Radius = 8;
            roundPanel1.Size = new Size(371, 113);
            roundPanel1.TabIndex = 87;
            // 
            // ndLabel2
            // 
            ndLabel2.BackColor = Color.Transparent;
            ndLabel2.Location = new Point(12, 66);
            ndLabel2.Name = "ndLabel2";
            ndLabel2.ndAutoSize = false;
            ndLabel2.ndHideImage = false;
            ndLabel2.ndIconImage = null;
            ndLabel2.ndIconImageAlign = ContentAlignment.MiddleLeft;
            ndLabel2.ndShadow = false;
            ndLabel2.Size = new Size(85, 19);
            ndLabel2.TabIndex = 100;
            ndLabel2.Text = "#Rss地址";
            ndLabel2.TextAlign = ContentAlignment.MiddleRight;
            // 
            // ndLabel1
            // 
            ndLabel1.BackColor = Color.Transparent;
            ndLabel1.Location = new Point(12, 26);
            ndLabel1.Name = "ndLabel1";
            ndLabel1.ndAutoSize = false;
            ndLabel1.ndHideImage = false;
            ndLabel1.ndIconImage = null;
            ndLabel1.ndIconImageAlign = ContentAlignment.MiddleLeft;
            ndLabel1.ndShadow = false;
            ndLabel1.Size = new Size(85, 19);
            ndLabel1.TabIndex = 99;
            ndLabel1.Text = "#频道名称";
            ndLabel1.TextAlign = ContentAlignment.MiddleRight;
            // 
            // txtRssLink
            // 
            txtRssLink.ImeMode = ImeMode.Hangul;
            txtRssLink.Location = new Point(106, 66);
            txtRssLink.Name = "txtRssLink";
            txtRssLink.Size = new Size(253, 21);
            txtRssLink.TabIndex = 98;
            // 
            // txtChannelName
            // 
            txtChannelName.ImeMode = ImeMode.Hangul;
            txtChannelName.Location = new Point(106, 26);
            txtChannelName.Name = "txtChannelName";
            txtChannelName.Size = new Size(253, 21);
            txtChannelName.TabIndex = 97;
            // 
            // btnOK
            // 
            btnOK.Location = new Point(232, 173);
            btnOK.Name = "btnOK";
            btnOK.Size = new Size(75, 23);
            btnOK.TabIndex = 88;
            btnOK.Text = "#确定";
            btnOK.UseVisualStyleBackColor = true;
            btnOK.Click += new EventHandler(btnOK_Click);
            // 
            // btn_exit
            // 
            btn_exit.Location = new Point(314, 173);
            btn_exit.Name = "btn_exit";
            btn_exit.Size = new Size(75, 23);
            btn_exit.TabIndex = 92;
            btn_exit.Text = "#关闭";
            btn_exit.UseVisualStyleBackColor = true;
            btn_exit.Click += new EventHandler(btn_exit_Click);
            // 
            // AddRssChannel
            // 
            AutoScaleMode = AutoScaleMode.None;
            BackgroundImage = null;
            BackgroundImageLayout = ImageLayout.None;
            BackgroundSpliter = new Padding(10, 52, 10, 43);
            ClientSize = new Size(395, 211);
            Controls.Add(btn_exit);
            Controls.Add(btnOK);
            Controls.Add(roundPanel1);
            FormControlBox.CloseBoxSize = new Size(36, 20);
            FormControlBox.MinimizeBoxSize = new Size(35, 20);
            Icon = ((Icon)(resources.GetObject("$this.Icon")));
            MinimumSize = new Size(160, 115);
            Name = "AddRssChannel";
            ndSplit = "140,60,20,55";
            ShowInTaskbar = false;
            Text = "#添加栏目";
            roundPanel1.ResumeLayout(false);
            roundPanel1.PerformLayout();
            ResumeLayout(false);

        }
        #endregion

        /// <summary>
        /// May be null; btnOK_Click then just closes the form without validating or saving, leaving
        /// DialogResult unset.
        /// </summary>
        private ChannelCollection channels;
        /// <summary>
        /// The entry being edited, assigned only by the edit constructor; its Title also exempts
        /// the channel's own name from the duplicate check.
        /// </summary>
        private Channel channel;
        private bool IsEdit = false;

        /// <summary>
        /// Add mode with empty boxes; IsEdit stays false, so OK takes the add path.
        /// </summary>
        public AddRssChannel(ChannelCollection channels, ResourceInterface iResource)
        {
            this.channels = channels;
            this.ndResource = iResource;
            InitializeComponent();
        }

        /// <summary>
        /// Add mode with the boxes filled in advance; the texts are set after InitializeComponent
        /// because the text boxes exist only from then on. The given name still goes through the
        /// full duplicate check against every title.
        /// </summary>
        public AddRssChannel(ChannelCollection channels, ResourceInterface iResource, string channelName, string link)
        {
            this.channels = channels;
            this.ndResource = iResource;
            InitializeComponent();
            this.txtChannelName.Text = channelName;
            this.txtRssLink.Text = link;
        }

        /// <summary>
        /// Edit mode. The fields are filled in InitControls rather than here, so the text boxes are
        /// set from the channel only once the base form runs its own setup.
        /// </summary>
        public AddRssChannel(ChannelCollection channels, Channel channel, ResourceInterface iResource)
        {
            this.channels = channels;
            this.ndResource = iResource;
            this.channel = channel;
            this.IsEdit = true;
            InitializeComponent();
        }

        protected override void InitControls()
        {
            base.InitControls();
            // Channel is only assigned by the edit constructor, so this guard keeps the other two
            // constructors from dereferencing null.
            if (this.IsEdit)
            {
                this.txtChannelName.Text = this.channel.Title;
                this.txtRssLink.Text = this.channel.Link;
            }
        }

        /// <summary>
        /// Applies the base skin first, then the bottom button style to both buttons.
        /// </summary>
        protected override void SetSkinInterface()
        {
            base.SetSkinInterface();
            base.SetBottomButtonSkin(btnOK);
            base.SetBottomButtonSkin(btn_exit);
        }

        /// <summary>
        /// Replaces the placeholder texts set in InitializeComponent with localized strings.
        /// </summary>
        protected override void SetInterface()
        {
            base.SetInterface();
            btnOK.Text = ndResource.Language.GetString("Common.Button.OK");
            btn_exit.Text = ndResource.Language.GetString("Common.Button.Exit");
            ndLabel1.Text = ndResource.Language.GetString("RssNews.Label.ChannelName");
            ndLabel2.Text = ndResource.Language.GetString("RssNews.Label.RssAddress");
            // The title key follows the mode, so a form built with the edit constructor reads
            // "RssNews.Button.EditChannel" and the other two read "RssNews.Button.AddChannel".
            this.Text = ndResource.Language.GetString(this.IsEdit ? "RssNews.Button.EditChannel" : "RssNews.Button.AddChannel");
        }

        public override bool IsUseable()
        {
            return false;
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
        }

        #region IFunction 成员

        /// <summary>
        /// The properties in this region return fixed values and read no state of the form.
        /// </summary>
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

        private void btnOK_Click(object sender, EventArgs e)
        {
            if (channels == null)
            {
                this.Close();
                return;
            }
            // Trimmed values are both checked and stored, so leading or trailing spaces never
            // reach the collection.
            string channelName = this.txtChannelName.Text.Trim();
            string rssLink = this.txtRssLink.Text.Trim();

            // A name made only of spaces, such as "   ", is trimmed to an empty string and
            // rejected here before the address is looked at.
            if (channelName == string.Empty)
            {
                MessageBox.Show(ndResource.Language.GetString("RssNews.Message.NoEmptyName"), ndResource.Language.GetString("Common.Message.Info"),MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
                return;
            }
            // Requires a scheme of letters, "://" and something after it.
            Regex regexRssAddress = new Regex(@"^[a-zA-Z]+://.+$", RegexOptions.IgnoreCase);
            // A bare host name with no "://" fails, as does a scheme with only one slash;
            // IgnoreCase changes nothing because the character class already covers both cases.
            if (!regexRssAddress.IsMatch(rssLink))
            {
                MessageBox.Show(ndResource.Language.GetString("RssNews.Message.NotRssAddress"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            // A new manager is created on each click, after all input checks have passed; it is
            // what changes the collection.
            BookedChannelManage bookManage = new BookedChannelManage();
            if (!this.IsEdit)
            {
                // Title comparison is exact and case sensitive, so "News" and "news" count as
                // different channels.
                for (int i = 0; i < channels.Count; i++)
                {
                    // In add mode any existing title equal to the trimmed name stops the save.
                    if (channelName == channels[i].Title)
                    {
                        MessageBox.Show(ndResource.Language.GetString("RssNews.Message.RssExist"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        return;
                    }
                }
                // Channels goes by ref, so the manager may replace the collection instance this
                // form holds.
                bookManage.AddChannel(ref channels, channelName, rssLink);
            }
            else
            {
                for (int i = 0; i < channels.Count; i++)
                {
                    // Skipping matches equal to the edited channel's current title lets an
                    // unchanged name be saved; since the check is by name, another channel sharing
                    // that title would not be reported.
                    if (channelName == channels[i].Title && channelName != this.channel.Title)
                    {
                        MessageBox.Show(ndResource.Language.GetString("RssNews.Message.RssExist"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        return;
                    }
                }
                // Both arguments go by ref, so the manager may replace the collection or channel
                // instance this form holds.
                bookManage.EditChannel(ref channels,ref channel, channelName, rssLink);
            }
            // OK is set only after the manager call returns; if that call throws, the form stays
            // open with no result set.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void btn_exit_Click(object sender, EventArgs e)
        {
            // Cancel is reached without calling the manager, so the collection is left as it was.
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }
    }
}
