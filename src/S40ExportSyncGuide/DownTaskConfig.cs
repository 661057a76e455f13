/*
 * A write-only record of one download task: name, URL, total and downloaded sizes, state text,
 * temporary and final paths, and date. It is filled through the eight-argument constructor or one
 * value at a time through the setters.
 */
using System;

namespace S40ExportSyncGuide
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
        /// <summary>
        /// DownDate writes m_DownLoadDate; the property and field names differ.
        /// </summary>
        public DateTime DownDate
        {
            set { m_DownLoadDate = value; }
        }
        /// <summary>
        /// This leaves strings null, sizes 0 and the date at DateTime.MinValue until the setters
        /// run.
        /// </summary>
        public DownTaskConfig()
        { }
        /// <summary>
        /// Argument order differs from field order: state comes third, before the paths, and both
        /// sizes follow the paths.
        /// </summary>
        public DownTaskConfig(string name, string url, string state, string tmpFile, string file,
        long size, long downloadSize, DateTime dtTime)
        {
            this.m_Name = name;
            this.m_URL = url;
            this.m_DownState = state;
            this.m_TempFilePath = tmpFile;
            this.m_FilePath = file;
            this.m_TotalSize = size;
            this.m_DownloadSize = downloadSize;
            this.m_DownLoadDate = dtTime;
        }
    }
}
