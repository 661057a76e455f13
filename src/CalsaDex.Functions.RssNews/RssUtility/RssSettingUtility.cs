using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;

namespace CalsaDex.Functions.RssNews.RssUtility
{
    /// <summary>
    /// The update settings, kept as Name=value lines in the user's RssSetting.ini.
    /// </summary>
    public class RssSettingUtility
    {
        public RssSettingUtility()
        {
            UpdateMode = 3;
            UpdateTime = 1800;
            DeleteDays = 5;
        }

        private static string IniFile
        {
            get { return Path.Combine(BookedChannelManage.UserFolder, "RssSetting.ini"); }
        }

        /// <summary>Whether the user has been through the settings once.</summary>
        public bool HaveRemindSet { get; set; }

        /// <summary>1 automatic with a notice, 2 automatic without one, 3 by hand.</summary>
        public int UpdateMode { get; set; }

        /// <summary>Seconds between automatic updates.</summary>
        public int UpdateTime { get; set; }

        /// <summary>Minutes between automatic updates, kept as UpdateTime.</summary>
        public decimal UpdateInterval
        {
            set { UpdateTime = (int)(value * 60); }
        }

        /// <summary>Whether news older than DeleteDays is deleted.</summary>
        public bool IsDelete { get; set; }

        public decimal DeleteDays { get; set; }

        /// <summary>Whether to update once as soon as the iPhone connects.</summary>
        public bool FirstUpdate { get; set; }

        public bool IsLoadImages { get; set; }

        /// <summary>Whether syncing deletes the channels on the iPhone that are no longer subscribed.</summary>
        public bool DeleteUnbooked { get; set; }

        private PropertyInfo[] Stored
        {
            get { return GetType().GetProperties().Where(p => p.CanRead && p.CanWrite).ToArray(); }
        }

        public void loadIni()
        {
            if (!File.Exists(IniFile))
            {
                return;
            }
            foreach (string line in File.ReadAllLines(IniFile))
            {
                int eq = line.IndexOf('=');
                PropertyInfo property = eq > 0 ? Stored.FirstOrDefault(p => p.Name == line.Substring(0, eq).Trim()) : null;
                try
                {
                    if (property != null)
                    {
                        property.SetValue(this, Convert.ChangeType(line.Substring(eq + 1).Trim(), property.PropertyType, CultureInfo.InvariantCulture));
                    }
                }
                catch (FormatException)
                {
                }
            }
        }

        public bool saveIni()
        {
            try
            {
                Directory.CreateDirectory(BookedChannelManage.UserFolder);
                File.WriteAllLines(IniFile, Stored.Select(p => p.Name + "=" + Convert.ToString(p.GetValue(this), CultureInfo.InvariantCulture)));
                return true;
            }
            catch (IOException)
            {
                return false;
            }
            catch (UnauthorizedAccessException)
            {
                return false;
            }
        }
    }
}
