/*
 * Holds one phone path and the raw string attributes reported for it, and turns them on demand
 * into size, times, type and link details. Attributes arrive one at a time through AddInfo. Each
 * property looks its key up on every read, so a missing key yields null, 0 or the 1970 epoch.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using PriviZo.Mobile.iPhone.USB;

namespace PriviZo.Mobile.iPhone
{
    public class iPhoneFileInfo
    {
        private Dictionary<string, string> m_infos;
        private string m_name;
        private string m_path;

        private bool m_isLinkToDir;

        public iPhoneFileInfo(string path)
        {
            try
            {
                m_infos = new Dictionary<string, string>();
                m_path = path;
                // The name is the text after the last slash: "/var/mobile" gives "mobile", while
                // "/", "/var/" or a path with no slash leaves Name null.
                if (path.Contains("/") && path.Length > 1)
                {
                    int index = path.LastIndexOf("/");
                    if (index + 1 < path.Length)
                    {
                        m_name = path.Substring(index + 1);
                    }
                }
            }
            catch (Exception ex)
            {
                // A null path makes Contains throw; the exception is only traced, leaving an
                // object with empty attributes and a null path.
                Trace.WriteLine(string.Format("iPhoneFileInfo Parse FileName Exception {0}", ex.Message));
            }
        }

        public void AddInfo(string strName, string strValue)
        {
            // Dictionary.Add throws ArgumentException if the same key is added twice.
            m_infos.Add(strName, strValue);
        }

        public string Path
        {
            get { return m_path; }
        }

        public string Name
        {
            get { return m_name; }
        }

        public long Size { get { return long.Parse(Info("st_size") ?? "0"); } }
        public DateTime ModifyTime { get { return FromNanoseconds(Info("st_mtime")); } }
        public DateTime CreateTime { get { return FromNanoseconds(Info("st_birthtime")); } }
        public string Format { get { return Info("st_ifmt"); } }
        public bool IsDirectory { get { return Format == "S_IFDIR"; } }
        public bool IsLink { get { return Format == "S_IFLNK"; } }
        public string LinkTarget { get { return Info("LinkTarget"); } }
        public string LinkTargetAbsolutePath
        {
            get
            {
                string target = LinkTarget;
                if (target == null || target.StartsWith("/")) return target;
                // A relative target is joined to the link's own directory: "/a/b/link" with target
                // "c" gives "/a/b/c"; with no separator in the path, the target comes back
                // unchanged.
                return m_path.Substring(0, m_path.LastIndexOfAny(path_separators) + 1) + target;
            }
        }

        private string Info(string key)
        {
            string value;
            return m_infos.TryGetValue(key, out value) ? value : null;
        }

        // The file service gives times in nanoseconds since 1970.
        private static DateTime FromNanoseconds(string value)
        {
            // Dividing by 100 turns nanoseconds into ticks: "1500000000" becomes 15,000,000 ticks,
            // which is 1.5 seconds past the epoch in UTC, then shifted to local time.
            return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddTicks(long.Parse(value ?? "0") / 100).ToLocalTime();
        }
        private char[] path_separators = new char[] { '/', '\\' };

        public bool IsLinkToDir
        {
            get { return m_isLinkToDir;}
            internal set {m_isLinkToDir = value;}
        }
    }
}
