/*
 * Lets the user tick RSS channels site by site, save the choice and start downloading updates.
 * InitControls first checks through InitPathByVersion that the needed app is present, then hands
 * the form and phone to the shared StaticCheckClass once, and loadSource builds a tree of system
 * and user sites. Picking a site node fills the list view with that site's channels. Ticking a row
 * writes IsChecked back into the shared Channel object and sets isNeedSave. Saving writes `sites`
 * through bcManage and can start StaticCheckClass.Download.
 */
using PriviZo.SDK;
using PriviZo.SDK.Utility;
using PriviZo.Windows.Controls;
using PriviZo.Windows.Forms;
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Threading;
using System.Windows.Forms;


namespace CalsaDex.Functions.RssNews
{
    public partial class RssNews : ndGuiBaseForm
    {
        /// <summary>
        /// Phone interface from the constructor. It is given to StaticCheckClass on the first open,
        /// to the RssPush dialog, and to the app-presence checks in InitPathByVersion.
        /// </summary>
        private PriviZo.Mobile.iPhone.iPhoneInterface ndMobile;
        /// <summary>
        /// Every site collection, loaded once by loadSource(true). Tree node Tags and list item
        /// Tags point into these same objects, so edits made through the UI change exactly what
        /// saveSite later writes.
        /// </summary>
        private RssUtility.Sites sites;
        /// <summary>
        /// False while loadlvChannel refills the list after a tree selection, so ItemChecked does
        /// not rewrite the site node's count once per row. It is set back to true afterwards.
        /// </summary>
        private bool blLoadNum = false;
        /// <summary>
        /// Loads and saves the sites and adds or removes channels. Every persisted change goes
        /// through it.
        /// </summary>
        private RssUtility.BookedChannelManage bcManage = new CalsaDex.Functions.RssNews.RssUtility.BookedChannelManage();

        /// <summary>
        /// 初始化类[带参构造函数]
        /// </summary>
        /// <param name="Mobile"></param>
        /// <param name="ndResource"></param>
        public RssNews(PriviZo.Mobile.iPhone.iPhoneInterface Mobile, ResourceInterface ndResource)
        {
            // The controls must exist before the fields below and InitControls can use them.
            InitializeComponent();
            ndMobile = Mobile;//实例化手机通用函数库
            this.ndResource = ndResource;
        }

        /// <summary>
        /// 初始化控件
        /// </summary>
        protected override void InitControls()
        {
            base.InitControls();
            // If the app check fails, the form closes before any file or shared static state is
            // touched.
            if (!InitPathByVersion())
            {
                Close();
                return;
            }
            try
            {
                // Clears a leftover temp channels.ini before loading. File.Delete does not treat a
                // missing file as an error.
                File.Delete(PriviZo.SDK.Utility.Folder.TempFolder + "channels.ini");
                // The shared static class keeps a reference to this form.
                StaticCheckClass.rssNewsMainForm = this;
                if (StaticCheckClass.ndMobile == null)
                {
                    StaticCheckClass.ndMobile = ndMobile;
                    // With the phone the saved schedule starts, and each connect of the iPhone runs
                    // the connect update on this (the UI) thread; both are joined once.
                    SynchronizationContext ui = SynchronizationContext.Current;
                    ndMobile.ConnectEvent += delegate(object sender, PriviZo.Mobile.iPhone.NotificationMessage args)
                    {
                        // Any other connect message, such as a disconnect, starts no check.
                        if (args.Message == PriviZo.Mobile.iPhone.ConnectNotificationMessage.Connected || args.Message == PriviZo.Mobile.iPhone.ConnectNotificationMessage.DeviceChanged)
                        {
                            ui.Post(delegate { StaticCheckClass.BeginCheck(true); }, null);
                        }
                    };
                    // The first check passes false; checks started by a phone connect pass true.
                    StaticCheckClass.BeginCheck(false);
                }
                // Reading the sites can fail here; that failure lands in the catch below.
                loadSource(true);
            }
            catch (Exception ex)
            {
                // Without its sites the module can't work: it says why and closes.
                MessageBox.Show(ex.Message, ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                Close();
            }
        }

        /// <summary>
        /// 设置皮肤
        /// </summary>
        protected override void SetSkinInterface()
        {
            base.SetSkinInterface();

            // Title-bar skin for the channel toolbar; the bottom buttons get the bottom-bar skin.
            base.SetTitlePanelSkin(roundPanel1);
            base.SetTitleButtonSkin(btnAddChannel);
            base.SetTitleButtonSkin(btnEditChannel);
            base.SetTitleButtonSkin(btnRemoveChannel);
            base.SetTitleButtonSkin(btnLinkChannel);
            base.SetTitleButtonSkin(btnSet);
            base.SetTitleButtonSkin(btnRssPush);
            base.SetTitleButtonSkin(btnOpenEbook);
            //主窗体底栏
            base.SetBottomButtonSkin(btnCheckUpdate);
            base.SetBottomButtonSkin(btnSave);
            base.SetBottomButtonSkin(btn_exit);
        }

        /// <summary>
        /// 设置界面
        /// </summary>
        protected override void SetInterface()
        {
            base.SetInterface();
            this.Text = ndResource.Language.GetString("RssNews.Text");
            // Only two sub-items (Title and Link) are filled per row, so the third column is
            // blanked and the second carries the address.
            lvChannel.Columns[0].Text = ndResource.Language.GetString("RssNews.Button.BookChannel");
            lvChannel.Columns[1].Text = ndResource.Language.GetString("RssNews.Label.RssAddress");
            lvChannel.Columns[2].Text = string.Empty;
            btnSave.Text = ndResource.Language.GetString("RssNews.Button.BookChannel");
            btnReSelect.Text = ndResource.Language.GetString("Common.Button.ReSelect");
            btnSelectNone.Text = ndResource.Language.GetString("Common.Button.SelectNone");
            btnSelectAll.Text = ndResource.Language.GetString("Common.Button.SelectAll");
            btnSet.Text = ndResource.Language.GetString("Common.Button.Setting");
            btnCheckUpdate.Text = ndResource.Language.GetString("RssNews.Button.Checking");
            btn_exit.Text = ndResource.Language.GetString("Common.Button.Exit");
            btnAddChannel.Text = ndResource.Language.GetString("RssNews.Button.AddChannel");
            btnRemoveChannel.Text = ndResource.Language.GetString("RssNews.Button.RemoveChannel");
            btnEditChannel.Text = ndResource.Language.GetString("RssNews.Button.EditChannel");
            btnRssPush.Text = ndResource.Language.GetString("RssNews.Button.PushSites");
            btnLinkChannel.Text = ndResource.Language.GetString("RssNews.Button.LinkChannel");
            btnOpenEbook.Text = ndResource.Language.GetString("RssNews.Button.OpenEbook");
            // Retitles the two root nodes after a language change, using the same keys loadSource
            // uses when it builds them.
            if (ndLeftTree.Nodes[0] != null)
            {
                ndLeftTree.Nodes[0].Text = ndResource.Language.GetString("RssNews.TreeNode.ndDefine");
            }
            if (ndLeftTree.Nodes[1] != null)
            {
               ndLeftTree.Nodes[1].Text = ndResource.Language.GetString("RssNews.TreeNode.userDefine");
            }
            // The second column takes the rest of the width, e.g. list width 577 minus column 0's
            // 150 gives 427.
            lvChannel.Columns[1].Width = (lvChannel.Width - lvChannel.Columns[0].Width);
        }

        /// <summary>
        /// 该模块是否能否使用[重写，不允许使用模板作为独立的模块]
        /// </summary>
        /// <returns>false : 不能使用的模块</returns>
        public override bool IsUseable()
        {
            return false;
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
        }



        /// <summary>
        /// With isFirst true the sites are read from disk; otherwise the tree is rebuilt from the
        /// `sites` already in memory. The root keys "ndDefine" and "userDefine" are the names
        /// DisplayCheckNum looks nodes up by.
        /// </summary>
        private void loadSource(bool isFirst)
        {
            if (isFirst)
            {
                sites = bcManage.loadSite();
            }
            ndTreeNode ndDefineNode = new ndTreeNode("ndDefine", ndResource.Language.GetString("RssNews.TreeNode.ndDefine"), true);
            ndTreeNode userDefineNode = new ndTreeNode("userDefine", ndResource.Language.GetString("RssNews.TreeNode.userDefine"), true);
            // Each site goes under the system root or the user root according to its IsSystem
            // flag. Its node Tag is the collection itself.
            for (int i = 0; i < sites.Count; i++)
            {
                if (sites[i].IsSystem)
                {
                    ndTreeNode node = new ndTreeNode(sites[i].Site);
                    node.Tag = sites[i];
                    node.ImageIndex = 4;
                    ndDefineNode.ChildNodes.Add(node);
                }
                else
                {
                    ndTreeNode node = new ndTreeNode(sites[i].Site, false);
                    node.Tag = sites[i];
                    node.ImageIndex = 4;
                    userDefineNode.ChildNodes.Add(node);
                }
            }
            // On first load, a missing user site is created as "MyRss". The new node is tagged
            // with the last entry of `sites`, which relies on AddSite appending. btnRssPush
            // depends on this first user site existing.
            if (userDefineNode.ChildNodes.Count == 0)
            {
                if (isFirst)
                {
                    bcManage.AddSite(ref sites, ndResource.Language.GetString("RssNews.TreeNode.MyRss"));
                    ndTreeNode node = new ndTreeNode(ndResource.Language.GetString("RssNews.TreeNode.MyRss"), false);
                    node.Tag = sites[sites.Count - 1];
                    userDefineNode.ChildNodes.Add(node);
                }
            }
            ndLeftTree.Nodes.Add(ndDefineNode);
            ndLeftTree.Nodes.Add(userDefineNode);
            // Marks the first system site when there is one.
            if (ndLeftTree.Nodes[0].ChildNodes.Count > 0)
            {
                ndLeftTree.Nodes[0].ChildNodes[0].Checked = true;
            }
            // Building the tree is not a user change, so nothing is pending to save.
            isNeedSave = false;
            DisplayCheckNum();
        }

        /// <summary>
        /// Refreshes the "(checked/total)" suffix on every site node under both roots.
        /// </summary>
        private void DisplayCheckNum()
        {
            if (ndLeftTree.Nodes["ndDefine"] != null)
            {
                foreach (ndTreeNode siteNode in ndLeftTree.Nodes["ndDefine"].ChildNodes)
                {
                    DistplayNodeNum(siteNode);
                }
            }
            if (ndLeftTree.Nodes["userDefine"] != null)
            {
                foreach (ndTreeNode siteNode in ndLeftTree.Nodes["userDefine"].ChildNodes)
                {
                    DistplayNodeNum(siteNode);
                }
            }
        }

        /// <summary>
        /// Sets the text to the site name plus counts, e.g. 3 ticked out of 10 channels gives
        /// "Site(3/10)". Any failure, such as a node whose Tag is not a ChannelCollection, is
        /// swallowed and the text stays as it was.
        /// </summary>
        private void DistplayNodeNum(ndTreeNode siteNode)
        {
            if (siteNode != null)
            {
                try
                {
                    RssUtility.ChannelCollection currentSite = (RssUtility.ChannelCollection)siteNode.Tag;
                    int checkNum = 0;
                    foreach (RssUtility.Channel channel in currentSite)
                    {
                        if (channel.IsChecked)
                        {
                            checkNum++;
                        }
                    }
                    siteNode.Text = currentSite.Site + string.Format("({0}/{1})", checkNum, currentSite.Count);
                }catch{}
            }
        }

        /// <summary>
        /// Each Checked change raises ItemChecked, which copies the state into the Channel.
        /// isNeedSave is set even when nothing changed.
        /// </summary>
        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvChannel.Items)
            {
                item.Checked = true;
            }
            isNeedSave = true;
        }

        private void btnSelectNone_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvChannel.Items)
            {
                item.Checked = false;
            }
            isNeedSave = true;
        }

        /// <summary>
        /// Inverts each row, so ticked channels become unticked and the reverse.
        /// </summary>
        private void btnReSelect_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvChannel.Items)
            {
                item.Checked = !item.Checked;
            }
            isNeedSave = true;
        }

        /// <summary>
        /// Switching site resets the remembered row to 0. It also disables add, edit and remove for
        /// system sites, and keeps blLoadNum false during the refill.
        /// </summary>
        private void ndLeftTree_SelectedIndexChanged(object sender, ndTreeView_SelectedIndexChanged_EventArgs e)
        {
            if (e.Node != null)
            {
                RssUtility.ChannelCollection node = (RssUtility.ChannelCollection)e.Node.Tag;
                currentChannels = node;
                currentChannelSelectIndex = 0;
                EnableButton(node.IsSystem);
                blLoadNum = false;
                loadlvChannel(currentChannels, false);
                blLoadNum = true;
            }
            else
            {
                currentChannels = null;
            }
        }

        private RssUtility.ChannelCollection currentChannels = null;
        private int currentChannelSelectIndex = 0;
        private bool isNeedSave = false;// 是否需要保存
        /// <summary>
        /// Rebuilds the rows from cc. isFocus true keeps the remembered row: an index past the end
        /// selects the last row, which is why callers set 9999 after adding. isFocus false selects
        /// the first row.
        /// </summary>
        private void loadlvChannel(RssUtility.ChannelCollection cc, bool isFocus)
        {
            // Whatever the refill raises, isNeedSave ends with its value from before the call.
            bool isNeedSaveID = this.isNeedSave;// 保存
            lvChannel.BeginUpdate();
            lvChannel.Items.Clear();
            for (int i = 0; i < cc.Count; i++)
            {
                ListViewItem item = new ListViewItem(new string[] { cc[i].Title, cc[i].Link });
                item.Tag = cc[i];
                item.Checked = cc[i].IsChecked;
                lvChannel.Items.Add(item);
            }
            if (isFocus)
            {
                if (lvChannel.Items.Count > 0)
                {
                    if (lvChannel.Items.Count > currentChannelSelectIndex)
                    {
                        lvChannel.Items[currentChannelSelectIndex].Selected = true;
                    }
                    else
                    {
                        lvChannel.Items[lvChannel.Items.Count - 1].Selected = true;
                    }
                }
                else if (lvChannel.Items.Count == 0)
                {
                    // An empty list raises no selection event, so the node count is refreshed here
                    // instead.
                    DistplayNodeNum(this.ndLeftTree.SelectedNode);
                }
            }
            else
            {
                if (lvChannel.Items.Count > 0)
                {
                    lvChannel.Items[0].Selected = true;
                }
            }
            lvChannel.EndUpdate();
            this.isNeedSave = isNeedSaveID;// 保存
        }

        private void lvChannel_ItemChecked(object sender, ItemCheckedEventArgs e)
        {
            if (e.Item.Tag != null)
            {
                // Acts only when the row differs from its Channel, so rows created already
                // matching their channel do not mark the form dirty.
                if (((RssUtility.Channel)e.Item.Tag).IsChecked != e.Item.Checked)
                {
                    ((RssUtility.Channel)e.Item.Tag).IsChecked = e.Item.Checked;
                    if (blLoadNum)// 当先加载listviewItem在加载此控件
                    {
                        DistplayNodeNum(this.ndLeftTree.SelectedNode);
                    }
                    isNeedSave = true;
                }
            }
        }

        private void lvChannel_ItemSelectionChanged(object sender, ListViewItemSelectionChangedEventArgs e)
        {
            // Deselect events, and events with no item index, leave the remembered row alone.
            if (e.IsSelected && e.ItemIndex > -1)
            {
                currentChannelSelectIndex = e.ItemIndex;
            }
            DistplayNodeNum(this.ndLeftTree.SelectedNode);
        }

        private void btn_exit_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSet_Click(object sender, EventArgs e)
        {

            // If a window named "RssSetting" is already open, no second one is shown.
            foreach (Form frm in Application.OpenForms)
            {
                if (frm.Name == "RssSetting")
                {
                    RssSetting rssSetting = (RssSetting)frm;
                    return;
                }
            }
            RssSetting rs = new RssSetting(ndResource);
            rs.ShowDialog();
        }

        /// <summary>
        /// Steps run in order. With no reminder setting the settings dialog opens instead. Then
        /// unsaved ticks may be saved, then the network is checked, then the download starts.
        /// Answering No still downloads and leaves isNeedSave true.
        /// </summary>
        private void btnCheckUpdate_Click(object sender, EventArgs e)
        {
            RssUtility.RssSettingUtility rssSetting = new CalsaDex.Functions.RssNews.RssUtility.RssSettingUtility();
            rssSetting.loadIni();
            if (!rssSetting.HaveRemindSet)
            {
                btnSet_Click(this, EventArgs.Empty);
                return;
            }
            if (isNeedSave)
            {
                DialogResult diagResult1 = MessageBox.Show(ndResource.Language.GetString("RssNews.Message.IsSaveAndUpdate"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
                if (diagResult1 == DialogResult.Yes)
                {
                    bcManage.saveSite(sites);
                    this.isNeedSave = false;
                }
            }
            if (!Common.NetworkIsAvailable())
            {
                MessageBox.Show(ndResource.Language.GetString("Common.Message.SorryNetworkIsNotAvailable"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }

            StaticCheckClass.Download();
        }

        private void btnAddChannel_Click(object sender, EventArgs e)
        {
            // The dialog gets currentChannels and adds into that collection; on OK the list is
            // rebuilt with the new last row selected.
            AddRssChannel arc = new AddRssChannel(currentChannels, ndResource);
            if (DialogResult.OK == arc.ShowDialog())
            {
                currentChannelSelectIndex = 9999;
                loadlvChannel(currentChannels, true);
                isNeedSave = true;
            }
        }

        private void btnEditChannel_Click(object sender, EventArgs e)
        {
            if (currentChannels != null && lvChannel.SelectedItems.Count > 0)
            {
                // The dialog edits the selected row's Channel object in place; the refill then
                // shows the new values.
                AddRssChannel arc = new AddRssChannel(currentChannels, (RssUtility.Channel)lvChannel.SelectedItems[0].Tag, ndResource);
                if (DialogResult.OK == arc.ShowDialog())
                {
                    loadlvChannel(currentChannels, true);
                    isNeedSave = true;
                }
            }
        }

        private void btnRemoveChannel_Click(object sender, EventArgs e)
        {
            if (currentChannels != null && lvChannel.SelectedItems.Count > 0)
            {
                // The confirmation defaults to No (Button2).
                if (DialogResult.Yes == MessageBox.Show(ndResource.Language.GetString("RssNews.Message.DeliPhoneChannel"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2))
                {
                    bcManage.RemoveChannel(ref currentChannels, (RssUtility.Channel)lvChannel.SelectedItems[0].Tag);
                    loadlvChannel(currentChannels, true);
                    isNeedSave = true;
                }
            }
        }

        /// <summary>
        /// Saves first, so isNeedSave is cleared whatever the user answers next. While
        /// StaticCheckClass.isLoading is true the user only gets a success notice and no second
        /// download is offered.
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            bcManage.saveSite(sites);
            isNeedSave = false;
            if (StaticCheckClass.isLoading)
            {
                MessageBox.Show(ndResource.Language.GetString("RssNews.Message.BookSuccess"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            DialogResult diagResult = MessageBox.Show(ndResource.Language.GetString("RssNews.Message.BookSuccessIsUpdate"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
            if (diagResult == DialogResult.Yes)
            {
                RssUtility.RssSettingUtility rssSetting = new CalsaDex.Functions.RssNews.RssUtility.RssSettingUtility();
                rssSetting.loadIni();
                // Same checks as btnCheckUpdate_Click, but without the save prompt, since
                // everything was just saved.
                if (!rssSetting.HaveRemindSet)
                {
                    btnSet_Click(this, EventArgs.Empty);
                    return;
                }
                if (!Common.NetworkIsAvailable())
                {
                    MessageBox.Show(ndResource.Language.GetString("Common.Message.SorryNetworkIsNotAvailable"), ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
                StaticCheckClass.Download();
            }
        }

        private void btnRssPush_Click(object sender, EventArgs e)
        {
            // Always works on the first user site, the one loadSource ensures exists on first
            // load. On OK that site is marked, its list is shown and the last row is selected.
            RssPush rp = new RssPush(ndMobile, ndResource, (RssUtility.ChannelCollection)ndLeftTree.Nodes[1].ChildNodes[0].Tag);
            if (DialogResult.OK == rp.ShowDialog())
            {
                ndLeftTree.Nodes[1].ChildNodes[0].Checked = true;
                currentChannelSelectIndex = 9999;
                loadlvChannel((RssUtility.ChannelCollection)ndLeftTree.Nodes[1].ChildNodes[0].Tag, true);
                isNeedSave = true;
            }
        }

        private void btnLinkChannel_Click(object sender, EventArgs e)
        {
            if (currentChannels != null && lvChannel.SelectedItems.Count > 0)
            {
                string url = ((RssUtility.Channel)lvChannel.SelectedItems[0].Tag).Link;
                using (Process p = new System.Diagnostics.Process())
                {
                    // Opens the link with xdg-open on Unix and iexplore.exe elsewhere. The URL is
                    // wrapped in quotes with inner quotes turned into %22, so it stays one
                    // argument; a null link becomes an empty argument.
                    p.StartInfo = new ProcessStartInfo(Environment.OSVersion.Platform == PlatformID.Unix ? "xdg-open" : "iexplore.exe", "\"" + (url ?? string.Empty).Replace("\"", "%22") + "\"");
                    p.Start();
                }
            }
        }

        private void btnOpenEbook_Click(object sender, EventArgs e)
        {

        }
        /// <summary>
        /// System sites are read-only here. The layout's Button1 and Button2 are add and remove
        /// (see the handlers below), so they follow the same rule.
        /// </summary>
        private void EnableButton(bool isSystemSite)
        {
            this.btnRemoveChannel.Enabled = !isSystemSite;
            this.btnAddChannel.Enabled = !isSystemSite;
            this.btnEditChannel.Enabled = !isSystemSite;

            ndLayout.Button1 = !isSystemSite;
            ndLayout.Button2 = !isSystemSite;
        }

        private void ndLayout_Button1_Click(object sender, EventArgs e)
        {
            // The target handlers ignore sender, so passing null is harmless.
            btnAddChannel_Click(null, EventArgs.Empty);
        }

        private void ndLayout_Button2_Click(object sender, EventArgs e)
        {
            btnRemoveChannel_Click(null, EventArgs.Empty);
        }

        private void ndLayout_Button4_Click(object sender, EventArgs e)
        {
            btnSet_Click(null, EventArgs.Empty);
        }

        /// <summary>
        /// Reloads from disk and copies only LastModified into the in-memory channels, matched by
        /// position [i][j]. Unsaved tick changes therefore survive. Positions missing from the
        /// fresh load are skipped. The list is then refilled with the first row selected.
        /// </summary>
        public void RefreshDataTime()
        {
            RssUtility.Sites newsites = bcManage.loadSite();
            for (int i = 0; i < sites.Count; i++)
            {
                for (int j = 0; j < sites[i].Count; j++)
                {
                    if (i < newsites.Count && j < newsites[i].Count) sites[i][j].LastModified = newsites[i][j].LastModified;
                }
            }

            loadlvChannel(currentChannels, false);
        }

        /// <summary>
        /// Asks StaticCheckClass.PandaExist first. If that returns false, it loads MainForm from
        /// Books.dll and uses its CheckPandaAppExist answer as the result.
        /// </summary>
        private bool InitPathByVersion()
        {
            bool rst;
            rst = StaticCheckClass.PandaExist(ndMobile);

            if (!rst)
            {
                object mainform = Common2.LoadClass(PriviZo.SDK.Utility.Folder.DllsFolder + "Books.dll", "MainForm", new object[] { ndMobile, ndResource });
                rst = (bool)Common2.ndCallByName(mainform, "CheckPandaAppExist", Common2.enmCallType.Method, new object[] { ndMobile, ndResource });
            }

            return rst;

        }
    }
}
