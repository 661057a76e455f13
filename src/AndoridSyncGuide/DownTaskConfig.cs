/*
 * Holds the settings of one download task: its name, source URL, total and downloaded byte counts,
 * state text, temporary and final file paths, and a date. Each value sits behind a public get/set
 * property, which together with the parameterless constructor is what XmlSerializer needs to write
 * and read it; element names come from the property names, so the date appears as DownDate.
 */
using System;
using System.Xml.Serialization;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 下载任务配置信息
    /// </summary>
    public class DownTaskConfig
    {
        private string  m_Name;
        public string Name
        {
            get { return m_Name; }
            set { m_Name = value; }
        }
        private string m_URL;
        public string URL
        {
            get { return m_URL; }
            set { m_URL = value; }
        }
        private long m_TotalSize;
        public long TotalSize
        {
            get { return m_TotalSize; }
            set { m_TotalSize = value; }
        }
        /// <summary>
        /// Nothing keeps DownloadSize at or below TotalSize; both are plain longs set
        /// independently.
        /// </summary>
        private long m_DownloadSize;
        public long DownloadSize
        {
            get { return m_DownloadSize; }
            set { m_DownloadSize = value; }
        }
        private string m_DownState;
        public string DownState
        {
            get { return m_DownState; }
            set { m_DownState = value; }
        }
        private string m_TempFilePath;
        public string TempFilePath
        {
            get { return m_TempFilePath; }
            set { m_TempFilePath = value; }
        }
        private string m_FilePath;
        public string FilePath
        {
            get { return m_FilePath; }
            set { m_FilePath = value; }
        }
        private DateTime m_DownLoadDate;
        public DateTime DownDate
        {
            get { return m_DownLoadDate; }
            set { m_DownLoadDate = value; }
        }

        /// <summary>
        /// Needed by the XML serializer.
        /// </summary>
        public DownTaskConfig()
        {}

        /// <summary>
        /// Sets every field in the given order.
        /// </summary>
        public DownTaskConfig(string name, string url, string state, string tmpFile
            , string file, long size,long downloadSize, DateTime dtTime)
        {
            // The parameter order differs from the property order: state comes before the two
            // paths, and the total size before the downloaded size.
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
