/*
 * Holds the settings of one download task: name, URL, state text, temp and final file paths, total
 * and downloaded sizes, and a date. Every property is set-only, so values go in through the
 * setters or the full constructor.
 */
using System;

namespace SymbianDevice
{
    public class DownTaskConfig
    {
        private string m_Name;
        public string Name
        {
            set { m_Name = value; }
        }

        private string m_URL;
        public string URL
        {
            set { m_URL = value; }
        }

        private long m_TotalSize;
        public long TotalSize
        {
            set { m_TotalSize = value; }
        }

        private long m_DownloadSize;
        public long DownloadSize
        {
            set { m_DownloadSize = value; }
        }

        private string m_DownState;
        public string DownState
        {
            set { m_DownState = value; }
        }

        private string m_TempFilePath;
        public string TempFilePath
        {
            set { m_TempFilePath = value; }
        }

        private string m_FilePath;
        public string FilePath
        {
            set { m_FilePath = value; }
        }

        private DateTime m_DownLoadDate;
        public DateTime DownDate
        {
            set { m_DownLoadDate = value; }
        }
     
        /// <summary>
        /// Leaves the strings null, the sizes 0 and the date at DateTime's default until setters
        /// run.
        /// </summary>
        public DownTaskConfig()
        { 

        }

        /// <summary>
        /// Arguments are positional and follow a different order from the properties: state comes
        /// before the two paths, and total size before downloaded size, so swapping the two longs
        /// is not caught.
        /// </summary>
        public DownTaskConfig(
            string name,
            string url,
            string state,
            string tmpFile,
            string file,
            long size,
            long downloadSize,
            DateTime dtTime)
        {
            m_Name = name;
            m_URL = url;
            m_DownState = state;
            m_TempFilePath = tmpFile;
            m_FilePath = file;
            m_TotalSize = size;
            m_DownloadSize = downloadSize;
            m_DownLoadDate = dtTime;
        }
    }
}
