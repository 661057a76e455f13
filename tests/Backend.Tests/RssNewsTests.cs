using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using CalsaDex.Functions.RssNews;
using CalsaDex.Functions.RssNews.RssUtility;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Controls;
using PriviZo.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    [Collection("Devices")]
    public class RssNewsTests
    {
        /// <summary>
        /// The form looks for this file on the phone to decide whether the reader app is installed;
        /// the test that deletes it shows the form closing.
        /// </summary>
        private const string ReaderApp = "private/var/mobile/Library/Preferences/tqdigit.iphone.PandaReader.plist";
        private readonly iPhoneInterface iphone;
        private readonly ResourceInterface resource = new ResourceInterface(Wizards.LangFile);
        private readonly string phone;

        public RssNewsTests()
        {
            // The user's sites and settings go to the application data folder; each test starts with none.
            string config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestConfig");
            if (Directory.Exists(config)) Directory.Delete(config, true);
            // The variable is process-wide, so it stays set for later tests too; each test resets
            // the folder to the same path.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config);
            Devices.UnplugAll();
            // The interface is created after UnplugAll and before the phone is plugged in, so the
            // connection arrives as a plug-in that IsConnected then reflects.
            iphone = new iPhoneInterface();
            phone = Devices.Plug("iPhone_RSS", "Version=4.2.1");
            // This needs phone, which is only known once Plug has returned.
            InstallReader();
            Devices.WaitFor(() => iphone.IsConnected);
        }

        private void InstallReader()
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(phone, ReaderApp)));
            // A minimal plist is written; only the file is needed for the reader to count as
            // installed.
            File.WriteAllText(Path.Combine(phone, ReaderApp), "<plist/>");
        }

        private RssNews Open()
        {
            RssNews form = new RssNews(iphone, resource);
            // The form is shown modelessly. DoEvents then processes the messages queued by showing
            // it before the test touches its controls.
            form.Show();
            Application.DoEvents();
            return form;
        }

        private static void Handler(Form form, string name)
        {
            // The handler is called with a null sender and EventArgs.Empty. GetMethod returns null
            // for a wrong name, so the Invoke fails.
            form.GetType().GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, EventArgs.Empty });
        }

        private static void SelectMyRss(RssNews form)
        {
            // Checking the first child of the second root node is how these tests pick the user's
            // own site; the select-all test reads the selected node right after this.
            Wizards.Field<ndTreeView>(form, "ndLeftTree").Nodes[1].ChildNodes[0].Checked = true;
        }

        /// <summary>Fills the channel dialog when it opens and clicks its OK.</summary>
        private static void FillChannelDialog(string name, string link)
        {
            // The before action fills the fields and clicks OK rather than closing the dialog, so
            // the add or edit handler receives the entered values.
            Wizards.CloseWhenOpen("AddRssChannel", f =>
            {
                Wizards.Field<TextBox>(f, "txtChannelName").Text = name;
                Wizards.Field<TextBox>(f, "txtRssLink").Text = link;
                Wizards.Click(Wizards.Field<Control>(f, "btnOK"));
            });
        }

        private static Func<string> Answer(DialogResult answer)
        {
            // Setting DialogResult closes the modal message box with that answer. The returned
            // function gives its text once it has been seen.
            return Wizards.CloseWhenOpen("MessageBoxForm", f => f.DialogResult = answer);
        }

        private static ChannelCollection SavedMyRss()
        {
            // Single throws unless exactly one non-system site was saved.
            return new BookedChannelManage().loadSite().Single(s => !s.IsSystem);
        }

        [Fact]
        public void AddEditAndRemoveAChannelAreSaved()
        {
            RssNews form = Open();
            SelectMyRss(form);
            FillChannelDialog("Local", "http://127.0.0.1:1/a.xml");
            Handler(form, "btnAddChannel_Click");
            form.RefreshDataTime();    // as a finished download does, with the new channel not saved yet
            // The save handler shows a message box, which is answered No; the checks below show
            // the channel was saved anyway.
            Answer(DialogResult.No);
            Handler(form, "btnSave_Click");
            Channel added = SavedMyRss().Single();
            Assert.Equal(new[] { "Local", "http://127.0.0.1:1/a.xml" }, new[] { added.Title, added.Link });
            // A newly added channel is saved already subscribed.
            Assert.True(added.IsChecked);

            FillChannelDialog("Other", "http://127.0.0.1:1/c.xml");
            Handler(form, "btnAddChannel_Click");
            ListView lvChannel = Wizards.Field<ListView>(form, "lvChannel");
            // The edit handler works on the selected row, which is the first channel, Local.
            lvChannel.Items[0].Selected = true;
            FillChannelDialog("Town", "http://127.0.0.1:1/b.xml");
            Handler(form, "btnEditChannel_Click");
            Assert.Equal("Town", lvChannel.Items[0].Text);
            Assert.True(lvChannel.Items[0].Selected);    // the edited channel stays selected
            Answer(DialogResult.No);
            Handler(form, "btnSave_Click");
            // The edited channel keeps its place as the first saved channel, with both its name
            // and its link replaced.
            Assert.Equal(new[] { "Town", "http://127.0.0.1:1/b.xml" }, SavedMyRss().Select(c => new[] { c.Title, c.Link }).First());

            // Yes confirms the removal of the still-selected Town, leaving only Other.
            Answer(DialogResult.Yes);
            Handler(form, "btnRemoveChannel_Click");
            Assert.True(Wizards.Field<bool>(form, "isNeedSave"));    // a removal is a change to save
            Answer(DialogResult.No);
            Handler(form, "btnSave_Click");
            Assert.Equal("Other", SavedMyRss().Single().Title);
            form.Close();
        }

        [Fact]
        public void AddingRefusesAnEmptyNameAnAddressWithoutSchemeAndAnEmptyAddress()
        {
            // The dialog is tested directly against a fresh site, so nothing reaches the saved
            // sites.
            ChannelCollection site = new ChannelCollection { Site = "Mine" };
            string[] said = new string[3];
            Wizards.CloseWhenOpen("AddRssChannel", f =>
            {
                // Three bad inputs: a blank name, a link with no scheme, and a scheme with no
                // host.
                string[][] inputs = { new[] { " ", "http://127.0.0.1/a.xml" }, new[] { "News", "127.0.0.1/a.xml" }, new[] { "News", "http://" } };
                for (int i = 0; i < inputs.Length; i++)
                {
                    Wizards.Field<TextBox>(f, "txtChannelName").Text = inputs[i][0];
                    Wizards.Field<TextBox>(f, "txtRssLink").Text = inputs[i][1];
                    // This is registered inside the tick, before the click that shows the message
                    // box modally, so its timer fires within that box's message loop.
                    Func<string> message = Wizards.CloseWhenOpen("MessageBoxForm");
                    Wizards.Click(Wizards.Field<Control>(f, "btnOK"));
                    // Read after Click returns, that is, after the message box has been closed.
                    said[i] = message();
                }
                // The dialog is closed by hand after the three refusals, so ShowDialog returns
                // without OK.
                f.Close();
            });
            DialogResult result = new AddRssChannel(site, resource).ShowDialog();

            Assert.NotEqual(DialogResult.OK, result);
            Assert.Empty(site);
            string notRss = resource.Language.GetString("RssNews.Message.NotRssAddress");
            // Both bad addresses get the same message: [NoEmptyName, NotRssAddress,
            // NotRssAddress].
            Assert.Equal(new[] { resource.Language.GetString("RssNews.Message.NoEmptyName"), notRss, notRss }, said);
        }

        [Fact]
        public void SelectAllNoneAndInvertSetTheSubscriptionsOfTheShownSite()
        {
            // Starting from the loaded sites keeps the system ones. Mine is saved with A
            // subscribed and B not, before the form loads it.
            Sites sites = new BookedChannelManage().loadSite();
            ChannelCollection mine = new ChannelCollection { Site = "Mine" };
            mine.Add(new Channel { Title = "A", Link = "http://127.0.0.1:1/a", IsChecked = true });
            mine.Add(new Channel { Title = "B", Link = "http://127.0.0.1:1/b" });
            sites.Add(mine);
            new BookedChannelManage().saveSite(sites);
            RssNews form = Open();
            SelectMyRss(form);
            ndTreeNode node = Wizards.Field<ndTreeView>(form, "ndLeftTree").SelectedNode;
            ListViewItem[] items = Wizards.Field<ListView>(form, "lvChannel").Items.Cast<ListViewItem>().ToArray();
            // Each row's Tag is its Channel; the function reads the subscriptions live at each
            // call.
            Func<bool[]> subscribed = () => items.Select(i => ((Channel)i.Tag).IsChecked).ToArray();

            // Invert turns [true, false] into [false, true], and the node text shows checked over
            // total as "Mine(1/2)".
            Handler(form, "btnReSelect_Click");
            Assert.Equal(new[] { false, true }, subscribed());
            Assert.Equal("Mine(1/2)", node.Text);
            Handler(form, "btnSelectAll_Click");
            Assert.Equal(new[] { true, true }, items.Select(i => i.Checked));
            Assert.Equal(new[] { true, true }, subscribed());
            Handler(form, "btnSelectNone_Click");
            Assert.Equal(new[] { false, false }, subscribed());
            Assert.Equal("Mine(0/2)", node.Text);
            form.Close();
        }

        [Fact]
        public void SettingsAreSavedAndReloaded()
        {
            RssSetting setting = new RssSetting(resource);
            setting.Show();
            Application.DoEvents();
            Wizards.Field<RadioButton>(setting, "rbAutoUpdate").Checked = true;
            // 12.5 minutes is stored as UpdateTime 750, which is 12.5 × 60, so seconds.
            Wizards.Field<NumericUpDown>(setting, "numudMinitue").Value = 12.5m;
            Wizards.Field<NumericUpDown>(setting, "numuDeleteDay").Value = 20;
            foreach (string box in new[] { "cbLoadImage", "cbFirstUpdate", "cbDeleteUnBooked", "cbDeleteNews" })
            {
                Wizards.Field<CheckBox>(setting, box).Checked = true;
            }
            Wizards.Click(Wizards.Field<Control>(setting, "btnOK"));
            // OK saves the settings and disposes the form.
            Assert.True(setting.IsDisposed);

            // The values are read back from the ini file on their own; 2 is the update mode the
            // auto-update radio button stores.
            RssSettingUtility saved = new RssSettingUtility();
            saved.loadIni();
            Assert.Equal(2, saved.UpdateMode);
            Assert.Equal(750, saved.UpdateTime);
            // A second settings form must load every saved value into its controls.
            RssSetting again = new RssSetting(resource);
            again.Show();
            Application.DoEvents();
            Assert.True(Wizards.Field<RadioButton>(again, "rbAutoUpdate").Checked);
            Assert.Equal(12.5m, Wizards.Field<NumericUpDown>(again, "numudMinitue").Value);
            Assert.Equal(20, Wizards.Field<NumericUpDown>(again, "numuDeleteDay").Value);
            Assert.All(new[] { "cbLoadImage", "cbFirstUpdate", "cbDeleteUnBooked", "cbDeleteNews" }, box => Assert.True(Wizards.Field<CheckBox>(again, box).Checked));
            Wizards.Field<RadioButton>(again, "rbUpdateByUser").Checked = true;
            Wizards.Click(Wizards.Field<Control>(again, "btnOK"));    // back to updates by hand: no timer is left
        }

        [Fact]
        public void APlugInOfTheiPhoneUpdatesWhenTheSettingsAskForIt()
        {
            // Settings are saved before anything else, so the plug-in below finds updating on
            // connect turned on.
            new RssSettingUtility { HaveRemindSet = true, FirstUpdate = true }.saveIni();
            using (Feed server = new Feed("<rss version=\"2.0\"><channel><title>T</title><item><title>Plugged</title><description>x</description></item></channel></rss>"))
            {
                Sites sites = new BookedChannelManage().loadSite();
                ChannelCollection mine = new ChannelCollection { Site = "Mine" };
                mine.Add(new Channel { Title = "Local", Link = server.Url, IsChecked = true });
                sites.Add(mine);
                new BookedChannelManage().saveSite(sites);
                RssNews form = Open();
                form.Close();

                Devices.Unplug("iPhone_RSS");
                // The test waits until no device is current, so the next Plug counts as a new
                // connection.
                Devices.WaitFor(() => iphone.CurrentConnectedDevice == null);
                Devices.Plug("iPhone_RSS", "Version=4.2.1");
                InstallReader();    // before the connect update, which waits for the UI thread
                // Pages land under the site name and the channel title.
                string folder = Path.Combine(phone, "private/var/root/Media/EBooks/CalsaDex/Mine/Local");
                // One page, named after the item title with a timestamp in brackets.
                Devices.WaitFor(() => Directory.Exists(folder) && Directory.GetFiles(folder, "Plugged(*).html").Length == 1);
            }
        }

        [Fact]
        public void UpdateNowPutsOnePagePerFeedItemOnTheiPhone()
        {
            // Three items with HTML-escaped descriptions and pubDates at 01:30, 02:30 and 03:30
            // GMT on 14 Dec 2010.
            string feed = "<rss version=\"2.0\"><channel><title>T</title><link>http://127.0.0.1/</link><description>d</description>" +
                string.Concat(Enumerable.Range(1, 3).Select(i => "<item><title>News " + i + "</title><link>http://127.0.0.1/" + i + "</link>" +
                    "<description>&lt;p&gt;Text " + i + "&lt;/p&gt;</description><pubDate>Tue, 14 Dec 2010 0" + i + ":30:00 GMT</pubDate></item>")) + "</channel></rss>";
            using (Feed server = new Feed(feed))
            {
                RssNews form = Open();
                SelectMyRss(form);
                // Registered first, so the settings form that the first update click opens is
                // closed at once.
                Wizards.CloseWhenOpen("RssSetting");
                Handler(form, "btnCheckUpdate_Click");    // the first time, the settings open instead
                FillChannelDialog("Local", server.Url);
                Handler(form, "btnAddChannel_Click");
                // The new channel is not saved yet, so the update asks whether to save and update;
                // Yes lets it run.
                Func<string> asked = Answer(DialogResult.Yes);
                Handler(form, "btnCheckUpdate_Click");

                Assert.Equal(resource.Language.GetString("RssNews.Message.IsSaveAndUpdate"), asked());
                string folder = Path.Combine(phone, "private/var/root/Media/EBooks/CalsaDex/My RSS/Local");
                // Names are sorted so that pages[0] is News 1.
                string[] pages = Directory.GetFiles(folder).Select(Path.GetFileName).OrderBy(n => n).ToArray();
                Assert.Equal(3, pages.Length);
                // The timestamp is in local time with underscores for colons, so 01:30 GMT can
                // fall on 13 or 14 Dec depending on the machine's time zone.
                Assert.Matches(@"^News 1\(2010-12-1[34] \d\d_30_00\)\.html$", pages[0]);
                // The escaped description is written into the page as real markup.
                Assert.Contains("<p>Text 1</p>", File.ReadAllText(Path.Combine(folder, pages[0])));
                // A completed update stamps the saved channel's LastModified.
                Assert.NotEqual(DateTime.MinValue, SavedMyRss().Single().LastModified);
                form.Close();
            }
        }

        [Fact]
        public void RssNewsClosesAtOnceOnAPhoneWithoutTheReaderApp()
        {
            File.Delete(Path.Combine(phone, ReaderApp));
            // Registered before Open, because the form shows its message while it opens.
            Func<string> message = Wizards.CloseWhenOpen("MessageBoxForm");
            RssNews form = Open();

            Assert.Equal(resource.Language.GetString("Books.Message.NoReader"), message());
            Assert.True(form.IsDisposed);

            // The e-book module (Books.dll) also knows the reader by its reading history.
            string history = Path.Combine(phone, "private/var/mobile/Library/Preferences/PandaReader/history.db");
            Directory.CreateDirectory(Path.GetDirectoryName(history));
            // An empty file is enough; only its existence is needed.
            File.WriteAllText(history, "");
            form = Open();
            Assert.True(form.Visible);
            form.Close();
        }

        [Fact]
        public void RecommendedSitesAddTheCheckedChannelsTheSiteLacks()
        {
            ChannelCollection site = new ChannelCollection { Site = "Mine" };
            // Run twice, each time checking the first recommended channel. The site ends with one
            // channel, because the second run does not add it again.
            for (int i = 0; i < 2; i++)
            {
                Wizards.CloseWhenOpen("RssPush", f =>
                {
                    Wizards.Field<ListView>(f, "lvChannel").Items[0].Checked = true;
                    Wizards.Click(Wizards.Field<Control>(f, "btnOK"));
                });
                Assert.Equal(DialogResult.OK, new RssPush(iphone, resource, site).ShowDialog());
            }
            Assert.Equal("Sample headlines", site.Single().Title);
        }

        /// <summary>A loopback listener that serves one feed.</summary>
        private sealed class Feed : IDisposable
        {
            private readonly HttpListener listener = new HttpListener();

            public Feed(string xml)
            {
                // Binding port 0 makes the system choose a free port. The probe is stopped so
                // HttpListener can take that port.
                TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
                probe.Start();
                int port = ((IPEndPoint)probe.LocalEndpoint).Port;
                probe.Stop();
                Url = "http://127.0.0.1:" + port + "/feed.xml";
                // HttpListener prefixes must end with "/".
                listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
                listener.Start();
                // A background thread, so it does not keep the test process alive. Every request
                // gets the same body, whatever path it asks for.
                new Thread(() =>
                {
                    while (listener.IsListening)
                    {
                        // GetContext throws one of the exceptions below once Dispose closes the
                        // listener. IsListening is then false, so the loop ends.
                        try
                        {
                            HttpListenerContext context = listener.GetContext();
                            byte[] body = Encoding.UTF8.GetBytes(xml);
                            context.Response.ContentType = "application/rss+xml";
                            context.Response.OutputStream.Write(body, 0, body.Length);
                            context.Response.Close();
                        }
                        catch (HttpListenerException)
                        {
                        }
                        catch (ObjectDisposedException)
                        {
                        }
                    }
                }) { IsBackground = true }.Start();
            }

            public string Url { get; private set; }

            public void Dispose()
            {
                listener.Close();
            }
        }
    }
}
