/*
 * Dialog that lists the channels recommended in the shipped site list and adds the chosen ones to
 * a channel collection handed in by the caller. The constructor keeps the collection, and
 * InitControls fills the list with one checked-box row per recommended channel. SetInterface takes
 * every caption from ndResource, which the constructor sets. OK adds each checked channel whose
 * title the collection lacks, then closes with OK if anything was checked. Exit closes with
 * Cancel.
 */
namespace CalsaDex.Functions.RssNews
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using CalsaDex.Functions.RssNews.RssUtility;
    using GDIControlLib.Controls;
    using PriviZo.Mobile.iPhone;
    using PriviZo.Windows.Forms;

    /// <summary>
    /// The recommended sites: lists the recommended channels of the shipped list; OK adds the
    /// checked ones that the given site lacks to it and closes with OK.
    /// </summary>
    public class RssPush : ndGuiBaseForm
    {
        private RoundPanel roundPanel1;
        private ListView lvChannel;
        private ColumnHeader chChannelName;
        private ColumnHeader chRssAddress;
        private FadeButton btnOK;
        private FadeButton btn_exit;

        private void InitializeComponent()
        {
            roundPanel1 = new RoundPanel();
            lvChannel = new ListView();
            chChannelName = new ColumnHeader();
            chRssAddress = new ColumnHeader();
            btnOK = new FadeButton();
            btn_exit = new FadeButton();
            roundPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // roundPanel1
            // 
            roundPanel1.Controls.Add(lvChannel);
            roundPanel1.Location = new Point(12, 54);
            roundPanel1.Name = "roundPanel1";
            roundPanel1.Radius = 8;
            roundPanel1.Size = new Size(431, 200);
            roundPanel1.TabIndex = 87;
            // 
            // lvChannel
            // 
            lvChannel.BorderStyle = BorderStyle.None;
            lvChannel.CheckBoxes = true;
            lvChannel.Columns.AddRange(new ColumnHeader[] { chChannelName, chRssAddress });
            lvChannel.FullRowSelect = true;
            lvChannel.Location = new Point(8, 8);
            lvChannel.Name = "lvChannel";
            lvChannel.Size = new Size(415, 184);
            lvChannel.TabIndex = 0;
            lvChannel.View = View.Details;
            chChannelName.Width = 140;
            chRssAddress.Width = 270;
            // 
            // btnOK
            // 
            btnOK.Location = new Point(290, 265);
            btnOK.Name = "btnOK";
            btnOK.Size = new Size(75, 23);
            btnOK.TabIndex = 88;
            btnOK.Click += new EventHandler(btnOK_Click);
            // 
            // btn_exit
            // 
            btn_exit.Location = new Point(372, 265);
            btn_exit.Name = "btn_exit";
            btn_exit.Size = new Size(75, 23);
            btn_exit.TabIndex = 92;
            btn_exit.Click += new EventHandler(btn_exit_Click);
            // 
            // RssPush
            // 
            AutoScaleMode = AutoScaleMode.None;
            BackgroundSpliter = new Padding(10, 52, 10, 43);
            ClientSize = new Size(455, 300);
            Controls.Add(btn_exit);
            Controls.Add(btnOK);
            Controls.Add(roundPanel1);
            FormControlBox.CloseBoxSize = new Size(36, 20);
            FormControlBox.MinimizeBoxSize = new Size(35, 20);
            MinimumSize = new Size(160, 115);
            Name = "RssPush";
            ndSplit = "140,60,20,55";
            ShowInTaskbar = false;
            roundPanel1.ResumeLayout(false);
            ResumeLayout(false);
        }

        private iPhoneInterface ndMobile;
        /// <summary>
        /// This is the caller's own collection, so channels added on OK show up there without being
        /// returned.
        /// </summary>
        private ChannelCollection channels;

        public RssPush(iPhoneInterface mobile, ResourceInterface iResource, ChannelCollection channels)
        {
            this.ndMobile = mobile;
            this.ndResource = iResource;
            this.channels = channels;
            InitializeComponent();
        }

        protected override void InitControls()
        {
            base.InitControls();
            foreach (Channel channel in BookedChannelManage.Recommended())
            {
                // The Channel rides in Tag so that OK can read it back from a checked row.
                lvChannel.Items.Add(new ListViewItem(new string[] { channel.Title, channel.Link }) { Tag = channel });
            }
        }

        protected override void SetSkinInterface()
        {
            base.SetSkinInterface();
            base.SetBottomButtonSkin(btnOK);
            base.SetBottomButtonSkin(btn_exit);
        }

        protected override void SetInterface()
        {
            base.SetInterface();
            this.Text = ndResource.Language.GetString("RssNews.Button.PushSites");
            chChannelName.Text = ndResource.Language.GetString("RssNews.Label.ChannelName");
            chRssAddress.Text = ndResource.Language.GetString("RssNews.Label.RssAddress");
            btnOK.Text = ndResource.Language.GetString("Common.Button.OK");
            btn_exit.Text = ndResource.Language.GetString("Common.Button.Exit");
        }

        public override bool IsUseable()
        {
            return false;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            BookedChannelManage bookManage = new BookedChannelManage();
            foreach (ListViewItem item in lvChannel.CheckedItems)
            {
                Channel channel = (Channel)item.Tag;
                // Matching is by title only, so a recommended channel whose title is already
                // present is skipped even if its link differs.
                if (!channels.Exists(c => c.Title == channel.Title))
                {
                    bookManage.AddChannel(ref channels, channel.Title, channel.Link);
                }
            }
            // The result is OK whenever any box is checked, even if every checked channel was
            // already present and nothing was added.
            this.DialogResult = lvChannel.CheckedItems.Count > 0 ? DialogResult.OK : DialogResult.Cancel;
            this.Close();
        }

        private void btn_exit_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }
    }
}
