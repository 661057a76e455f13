/*
 * Turns single lines of a long directory listing from the phone into AndroidFileInfo records.
 * FileInfoAnalyzer3 tries a pattern with a link count and owner and group words, splitting "name
 * -> target" into name and link; when that fails it logs the line and hands it to
 * FileInfoAnalyzer2, which expects numeric owner and group ids and returns null if it too fails.
 * FileInfoAnalyzer1 matches listings without a link count, and its static Create builds the
 * records for both it and FileInfoAnalyzer2. AndroidFileInfo mostly has write-only properties;
 * only Name and Power can be read back.
 */
using System;

namespace AndoridSyncGuide
{
    public class AndroidFileInfo
    {
        /// <summary>
        /// Every analyzer here sets Path to the same bare file name as Name.
        /// </summary>
        private string path = string.Empty;
        private string name = "";
        private bool isDir = false;
        private bool isLink = false;
        private string linkTo = "";
        private string power = "";
        private string owner = "";
        private string group = "";
        private long size = 0L;
        private DateTime date;

        public string Path
        {
            set { path = value; }
        }

        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public bool IsDir
        {
            set { isDir = value; }
        }

        public bool IsLink
        {
            set { isLink = value; }
        }

        public string LinkTo
        {
            set { linkTo = value; }
        }

        public string Power
        {
            get { return power; }
            set { power = value; }
        }

        public string Owner
        {
            set { owner = value; }
        }

        public string Group
        {
            set { group = value; }
        }

        public long Size
        {
            set { size = value; }
        }

        public DateTime Date
        {
            set { date = value; }
        }
    }

    partial class FileInfoAnalyzer3 : IFileInfoAnalyzer
    {
        private System.Text.RegularExpressions.Regex r;
        /// <summary>
        /// The last match is kept in a field, so one instance must not parse on two threads at
        /// once.
        /// </summary>
        private System.Text.RegularExpressions.Match m;

        public FileInfoAnalyzer3()
        {
            /*
            -rw-rw----    1 root     4           2048 Sep 29  2008 local.prop
            drwxr-xr-x    2 root     4           2048 Sep 29  2008 lost+found
            -rw-------    1 root     root         664 Mon Jan 01 08:00:00 1990 nativetest.tar.gz
            -rw-------    1 root     root       11864 Mon Jan 01 08:00:00 1990 nativetest2.tar
            -rw-r--r--    1 root     root      544099 2012-10-12 13:36 busybox
            */
            r = new System.Text.RegularExpressions.Regex(@"^([\w,-]+) +(\d+) +(\w+) +(\w+) +(\d+) +(\w+\W+\d+\W+[\d,:]+(?: \d+:\d+)?) (.+)");
        }

        /// <summary>
        /// Parses one line of a long file listing. Group 6 matches a date written either as a month
        /// name or in numeric form with its time.
        /// </summary>
        public AndroidFileInfo GetInfo(string item)
        {

            AndroidFileInfo info;
            // For the lost+found line above, the groups give permissions, link count, owner root,
            // group 4, size 2048, the date text and the name; the link count is not used.
            m = r.Match(item);
            if (m.Success)
            {

                info = new AndroidFileInfo();

                // 权限
                info.Power = m.Groups[1].Value;

                // 所有者
                info.Owner = m.Groups[3].Value;

                // 组
                info.Group = m.Groups[4].Value;

                // 大小
                info.Size = Convert.ToInt64(m.Groups[5].Value);

                // 时间
                try
                {
                    // Parsed with the current culture; a date it cannot read becomes the current
                    // time instead of failing the line.
                    info.Date = DateTime.Parse(m.Groups[6].Value);
                }
                catch (FormatException e)
                {
                    info.Date = DateTime.Now;
                }

                // 目录判断
                info.IsDir = info.Power.StartsWith("d");

                // 文件名and连接for to
                string name = m.Groups[7].Value;

                // 连接判断
                int positionOfLink = name.IndexOf("->");
                if (positionOfLink == -1)
                {
                    info.Name = name;
                    info.IsLink = false;
                }
                else
                {
                    // For "lib -> /system/lib" the arrow is at index 4, so Name is "lib" without
                    // the space before it, and LinkTo starts three characters after the arrow at
                    // "/system/lib".
                    info.Name = name.Substring(0, positionOfLink - 1);
                    info.IsLink = true;
                    info.LinkTo = name.Substring(positionOfLink + 3);
                }

                info.Path = info.Name;

            }
            else
            {
                Logger.Instance.Log(this, "Unknow fileinfo: " + item);
                // FileInfoAnalyzer2 returns null when it cannot match either, so callers get null
                // for a line neither pattern reads.
                info = GetInfo(item, new FileInfoAnalyzer2());
            }
            return info;
        }

        private AndroidFileInfo GetInfo(string item, IFileInfoAnalyzer next)
        {
            return next.GetInfo(item);
        }
    }

    class FileInfoAnalyzer2 : IFileInfoAnalyzer
    {
        private System.Text.RegularExpressions.Regex r;
        private System.Text.RegularExpressions.Match m;

        public FileInfoAnalyzer2()
        {
            // Expects numeric owner and group ids; group 5 lazily takes the size with commas and
            // spaces, so "1,024" becomes 1024 once Create gets it without commas. Group 2 is
            // skipped.
            r = new System.Text.RegularExpressions.Regex(@"^([\w,-]+)\W+(\d+)\W+(\d+)\W+(\d+)\W+([\d,\W,\,]+?) (\w+\W+\d+\W+[\d,:]+) (.+)");
        }

        public AndroidFileInfo GetInfo(string item)
        {
            m = r.Match(item);
            if (!m.Success) return null;
            return FileInfoAnalyzer1.Create(m.Groups[1].Value, m.Groups[3].Value, m.Groups[4].Value, m.Groups[5].Value.Replace(",", "").Trim(), m.Groups[6].Value, m.Groups[7].Value);
        }
    }

    /// <summary>
    /// The plainest listing, the phone's toolbox ls -l without a link count:
    /// -rw-r--r-- root     root       544099 2012-10-12 13:36 busybox
    /// </summary>
    class FileInfoAnalyzer1 : IFileInfoAnalyzer
    {
        /// <summary>
        /// The size may be missing, as in a directory line where the group is followed directly by
        /// the date, and Create then records size 0; the date must be in yyyy-MM-dd HH:mm form.
        /// </summary>
        private System.Text.RegularExpressions.Regex r = new System.Text.RegularExpressions.Regex(@"^([\w-]+) +(\w+) +(\w+) +(\d*) *(\d{4}-\d{2}-\d{2} \d{2}:\d{2}) (.+)$");

        public AndroidFileInfo GetInfo(string item)
        {
            System.Text.RegularExpressions.Match m = r.Match(item);
            return m.Success ? Create(m.Groups[1].Value, m.Groups[2].Value, m.Groups[3].Value, m.Groups[4].Value, m.Groups[5].Value, m.Groups[6].Value) : null;
        }

        internal static AndroidFileInfo Create(string power, string owner, string group, string size, string date, string name)
        {
            AndroidFileInfo info = new AndroidFileInfo();
            info.Power = power;
            info.Owner = owner;
            info.Group = group;
            info.Size = size.Length == 0 ? 0 : Convert.ToInt64(size);
            DateTime time;
            // An unparsable date falls back to the current time, as in FileInfoAnalyzer3.
            info.Date = DateTime.TryParse(date, out time) ? time : DateTime.Now;
            info.IsDir = power.StartsWith("d");
            // No link splitting here: a "name -> target" text stays whole in Name and IsLink keeps
            // its default false.
            info.Name = name;
            info.Path = name;
            return info;
        }
    }
}
