using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.ServiceModel.Syndication;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml;
using CalsaDex.Functions.RssNews.RssUtility;
using PriviZo.Mobile.iPhone;
using PriviZo.SDK.Utility;
using PriviZo.Windows.Forms;

namespace CalsaDex.Functions.RssNews
{
    /// <summary>
    /// What the module's forms share: the check for the phone's reader app, the update schedule,
    /// and the update that puts each subscribed channel's news on the iPhone, one HTML page an item,
    /// as &lt;news folder&gt;/&lt;site&gt;/&lt;channel&gt;/&lt;title&gt;(&lt;yyyy-MM-dd HH_mm_ss&gt;).html.
    /// </summary>
    public static class StaticCheckClass
    {
        private static Timer timer;
        private static bool loading;

        /// <summary>The open subscription manager; refreshed after an update.</summary>
        public static RssNews rssNewsMainForm;

        public static iPhoneInterface ndMobile;

        /// <summary>The news folder on the iPhone, ending in "/"; set by PandaExist.</summary>
        public static string iPhoneNewsPath;

        public static bool isLoading
        {
            get { return loading; }
        }

        /// <summary>Whether the reader app is on the iPhone: its preferences file is there.</summary>
        public static bool PandaExist(iPhoneInterface mobile)
        {
            if (mobile == null || !mobile.IsConnected)
            {
                return false;
            }
            iPhoneNewsPath = mobile.CommonPath.Rss_Folder + "/";
            return PhoneFileExists(mobile, mobile.CommonPath.TQReaderLog_Folder);
        }

        private static bool PhoneFileExists(iPhoneInterface mobile, string path)
        {
            int slash = path.LastIndexOf('/');
            try
            {
                return mobile.GetFiles(path.Substring(0, slash)).Contains(path.Substring(slash + 1));
            }
            catch (IOException)
            {
                return false;
            }
        }

        /// <summary>
        /// Starts the schedule of the settings: in the automatic modes an update every UpdateTime
        /// seconds, shown by the tip in mode 1 and silent in mode 2. When the iPhone has just
        /// connected, the update runs at once if the settings ask for it.
        /// </summary>
        public static void BeginCheck(bool phoneConnected)
        {
            RssSettingUtility setting = new RssSettingUtility();
            setting.loadIni();
            if (timer != null)
            {
                timer.Dispose();
                timer = null;
            }
            if (setting.UpdateMode == 1 || setting.UpdateMode == 2)
            {
                timer = new Timer { Interval = Math.Max(1, setting.UpdateTime) * 1000 };
                timer.Tick += delegate { Download(setting.UpdateMode == 1); };
                timer.Start();
            }
            if (phoneConnected && setting.FirstUpdate)
            {
                Download(setting.UpdateMode != 2);
            }
        }

        /// <summary>Updates the subscribed channels now, showing the tip.</summary>
        public static void Download()
        {
            Download(true);
        }

        private static void Download(bool showTip)
        {
            if (loading || !PandaExist(ndMobile))
            {
                return;
            }
            loading = true;
            RssLoadingTip tip = null;
            try
            {
                RssSettingUtility setting = new RssSettingUtility();
                setting.loadIni();
                BookedChannelManage manage = new BookedChannelManage();
                Sites sites = manage.loadSite();
                ResourceInterface resource = rssNewsMainForm != null ? rssNewsMainForm.ndResource : null;
                if (showTip && resource != null)
                {
                    tip = new RssLoadingTip(resource);
                    tip.Reload();
                }
                int count = 0;
                List<string> failed = new List<string>();
                foreach (ChannelCollection site in sites)
                {
                    foreach (Channel channel in site.Where(c => c.IsChecked))
                    {
                        if (tip != null)
                        {
                            tip.SetText(string.Format(resource.Language.GetString("RssNews.Message.Updating"), site.Site, channel.Title), 0);
                        }
                        try
                        {
                            count += PutOnPhone(site.Site, channel, setting.IsLoadImages);
                            channel.LastModified = DateTime.Now;
                        }
                        catch (Exception)
                        {
                            // A channel that can't be read or put on the phone is reported; the others go on.
                            failed.Add(channel.Title);
                        }
                    }
                }
                manage.saveSite(sites);
                if (tip != null)
                {
                    tip.SetText(string.Format(resource.Language.GetString("RssNews.Message.Updated"), count), 2000,
                        failed.Count == 0 ? "" : resource.Language.GetString("RssNews.Message.UpdateFailed") + " " + string.Join(", ", failed));
                }
                if (rssNewsMainForm != null && !rssNewsMainForm.IsDisposed)
                {
                    rssNewsMainForm.RefreshDataTime();
                }
            }
            finally
            {
                loading = false;
                if (tip != null && !tip.IsDisposed)
                {
                    tip.Close();
                }
            }
        }

        /// <summary>
        /// Reads the channel's feed, writes each item as a page into a work folder
        /// &lt;site&gt;/&lt;channel&gt;/ and copies that site folder into the news folder. Returns the
        /// number of pages.
        /// </summary>
        private static int PutOnPhone(string siteName, Channel channel, bool loadImages)
        {
            SyndicationFeed feed;
            using (XmlReader reader = XmlReader.Create(channel.Link))
            {
                feed = SyndicationFeed.Load(reader);
            }
            string work = Path.Combine(Folder.TempFolder, "RssNews");
            if (Directory.Exists(work))
            {
                Directory.Delete(work, true);
            }
            string site = Path.Combine(work, FileName(siteName));
            string folder = Path.Combine(site, FileName(channel.Title));
            Directory.CreateDirectory(folder);
            int count = 0;
            foreach (SyndicationItem item in feed.Items)
            {
                DateTimeOffset published = item.PublishDate != default(DateTimeOffset) ? item.PublishDate : item.LastUpdatedTime;
                DateTime date = published != default(DateTimeOffset) ? published.LocalDateTime : DateTime.Now;
                string title = item.Title != null ? item.Title.Text : "";
                string text = item.Content is TextSyndicationContent ? ((TextSyndicationContent)item.Content).Text : item.Summary != null ? item.Summary.Text : "";
                if (!loadImages)
                {
                    text = Regex.Replace(text, "<img[^>]*>", "", RegexOptions.IgnoreCase);
                }
                string link = item.Links.Count > 0 ? WebUtility.HtmlEncode(item.Links[0].Uri.ToString()) : "";
                string page = "<html><head><meta charset=\"utf-8\"><title>" + WebUtility.HtmlEncode(title) + "</title></head><body><h2>" + WebUtility.HtmlEncode(title) +
                    "</h2><p>" + date.ToString("yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture) + "</p>" + text + "<p><a href=\"" + link + "\">" + link + "</a></p></body></html>";
                File.WriteAllText(Path.Combine(folder, FileName(title) + "(" + date.ToString("yyyy-MM-dd HH_mm_ss", CultureInfo.InvariantCulture) + ").html"), page, Encoding.UTF8);
                count++;
            }
            List<string> files = null;
            if (!ndMobile.CopyToPhone(site, iPhoneNewsPath.TrimEnd('/'), ref files))
            {
                throw new IOException("The news could not be put on the iPhone.");
            }
            Directory.Delete(work, true);
            return count;
        }

        // A site, channel or title as a file name on the iPhone.
        private static string FileName(string name)
        {
            return Regex.Replace(name ?? "", @"[\\/:*?""<>|]", "_").Trim();
        }
    }
}
