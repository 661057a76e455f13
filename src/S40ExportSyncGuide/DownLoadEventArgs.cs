/*
 * Event data for one download. The constructors set the request URL, full target path, file name
 * and total length, and these can then only be read. The state, received bytes, speed and a cancel
 * flag can be assigned afterwards but not read back through properties.
 */
namespace S40ExportSyncGuide
{
    /// <summary>
    /// 触发下载状态的相关参数
    /// </summary>
    public class DownLoadEventArgs
    {
        /// <summary>
        /// No constructor sets this, so it keeps its default value until State is assigned.
        /// </summary>
        private DownLoadState state;
        public DownLoadState State
        {
            set { state = value; }
        }
        /// <summary>
        /// 下载的URL
        /// </summary>
        private string m_RequestUrl = "";
        public string RequestUrl
        {
            get { return m_RequestUrl; }
        }
        /// <summary>
        /// 包含文件全路径
        /// </summary>
        private string m_FullFilePath = "";
        public string FullFilePath
        {
            get { return m_FullFilePath; }
        }
        /// <summary>
        /// 返回为文件名称
        /// </summary>
        private string m_FileName = "";
        public string FileName
        {
            get { return m_FileName; }
        }
        /// <summary>
        /// 文件的总长度
        /// </summary>
        private long m_Length = 0;
        public long Length
        {
            get { return m_Length; }
        }
        /// <summary>
        /// 开始下载时为0, 下载完成时为总长度
        /// </summary>
        private long m_ReceiveLength = 0;
        public long ReceiveLength
        {
            set { m_ReceiveLength = value; }
        }
        private long m_Speed = 0;
        public long Speed
        {
            set { m_Speed = value; }
        }
        /// <summary>
        /// This starts false, and only the Cancel setter changes it.
        /// </summary>
        private bool m_Cancel = false;
        public bool Cancel
        {
            set { m_Cancel = value; }
        }
        /// <summary>
        /// This is the same as the six-argument form with speed 0.
        /// </summary>
        public DownLoadEventArgs(string requestUrl, string fullFilePath, string fileName, long length, long receiveLength)
            : this(requestUrl, fullFilePath, fileName, length, receiveLength, 0)
        { }
        /// <summary>
        /// Arguments are stored without checks, so null strings or a receiveLength above length
        /// pass through unchanged.
        /// </summary>
        public DownLoadEventArgs(string requestUrl, string fullFilePath, string fileName, long length, long receiveLength, long speed)
        {
            m_RequestUrl = requestUrl;
            m_FullFilePath = fullFilePath;
            m_FileName = fileName;
            m_Length = length;
            m_ReceiveLength = receiveLength;
            m_Speed = speed;
        }
    }
}
