/*
 * Reads and writes the RSS sites and their channels as XML. The shipped RssSites.xml holds the
 * system sites and a Recommended element. The user's BookedChannels.xml holds every site with each
 * channel's subscription flag and last-modified time. loadSite takes each system site's channels
 * from the shipped file and only their saved flag and time from the user file, then appends the
 * user's own sites. saveSite writes the whole collection back, system sites included. The edit
 * methods change only the collections in memory until saveSite runs.
 */
using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace CalsaDex.Functions.RssNews.RssUtility
{
    /// <summary>
    /// The sites and subscriptions: the preset sites and the recommended channels come from
    /// RssSites.xml, shipped beside the program; the user's sites and every channel's
    /// subscription are kept in the user's BookedChannels.xml.
    /// </summary>
    public class BookedChannelManage
    {
        /// <summary>The user's folder of the module, beside the other programs' settings.</summary>
        internal static string UserFolder
        {
            // RssSetting.ini is kept in this folder as well.
            get { return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "CalsaDex", "RssNews"); }
        }

        private static string PresetFile
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RssSites.xml"); }
        }

        private static string UserFile
        {
            get { return Path.Combine(UserFolder, "BookedChannels.xml"); }
        }

        /// <summary>
        /// The preset sites, with the subscriptions the user saved for their channels, then the
        /// user's own sites.
        /// </summary>
        public Sites loadSite()
        {
            Sites sites = new Sites();
            // The shipped file must exist, while the user file is optional.
            foreach (XElement site in XDocument.Load(PresetFile).Root.Elements("Site"))
            {
                sites.Add(ReadSite(site, true));
            }
            if (!File.Exists(UserFile))
            {
                return sites;
            }
            foreach (XElement site in XDocument.Load(UserFile).Root.Elements("Site"))
            {
                // A saved site with no IsSystem attribute reads as false and is kept as a user
                // site.
                ChannelCollection saved = ReadSite(site, (bool?)site.Attribute("IsSystem") ?? false);
                // A saved system site is matched to a preset one by name.
                ChannelCollection preset = sites.Find(s => s.IsSystem && s.Site == saved.Site);
                // A saved system site with no preset of that name is dropped, and its channels are
                // not loaded.
                if (!saved.IsSystem)
                {
                    sites.Add(saved);
                }
                else if (preset != null)
                {
                    foreach (Channel channel in preset)
                    {
                        // Channels match by link. A preset channel the user file lacks keeps the
                        // shipped flag and time, and saved channels no longer in the preset are
                        // dropped.
                        Channel old = saved.Find(c => c.Link == channel.Link);
                        if (old != null)
                        {
                            channel.IsChecked = old.IsChecked;
                            channel.LastModified = old.LastModified;
                        }
                    }
                }
            }
            return sites;
        }

        public void saveSite(Sites sites)
        {
            // CreateDirectory does nothing if the folder exists, and the file is rewritten whole
            // each time.
            Directory.CreateDirectory(UserFolder);
            new XElement("Sites", sites.Select(site => new XElement("Site", new XAttribute("Name", site.Site), new XAttribute("IsSystem", site.IsSystem),
                site.Select(c => new XElement("Channel", new XAttribute("Title", c.Title), new XAttribute("Link", c.Link),
                    new XAttribute("IsChecked", c.IsChecked), new XAttribute("LastModified", c.LastModified)))))).Save(UserFile);
        }

        public void AddSite(ref Sites sites, string name)
        {
            sites.Add(new ChannelCollection { Site = name });
        }

        /// <summary>A channel the user adds is subscribed.</summary>
        public void AddChannel(ref ChannelCollection channels, string title, string link)
        {
            channels.Add(new Channel { Title = title, Link = link, IsChecked = true });
        }

        public void EditChannel(ref ChannelCollection channels, ref Channel channel, string title, string link)
        {
            if (channel.Link != link)
            {
                // A new link resets the time to DateTime.MinValue, the same value ReadSite gives a
                // channel without LastModified.
                channel.LastModified = DateTime.MinValue;
            }
            channel.Title = title;
            channel.Link = link;
        }

        public void RemoveChannel(ref ChannelCollection channels, Channel channel)
        {
            channels.Remove(channel);
        }

        /// <summary>The recommended channels of the shipped list.</summary>
        internal static ChannelCollection Recommended()
        {
            // The shipped file must hold a Recommended element, which is read like any site and
            // marked as system.
            return ReadSite(XDocument.Load(PresetFile).Root.Element("Recommended"), true);
        }

        private static ChannelCollection ReadSite(XElement site, bool isSystem)
        {
            ChannelCollection channels = new ChannelCollection { Site = (string)site.Attribute("Name"), IsSystem = isSystem };
            foreach (XElement channel in site.Elements("Channel"))
            {
                // A missing IsChecked reads as unchecked and a missing LastModified as
                // DateTime.MinValue. An attribute that is present but malformed makes the cast
                // throw FormatException.
                channels.Add(new Channel
                {
                    Title = (string)channel.Attribute("Title"),
                    Link = (string)channel.Attribute("Link"),
                    IsChecked = (bool?)channel.Attribute("IsChecked") ?? false,
                    LastModified = (DateTime?)channel.Attribute("LastModified") ?? DateTime.MinValue
                });
            }
            return channels;
        }
    }
}
