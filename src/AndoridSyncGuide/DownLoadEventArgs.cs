/*
 * Describes one download step: the URL, target path, file name and total length are fixed at
 * construction, while the state, received length, speed and Cancel flag have setters so they can
 * be updated or set by a handler.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 下载过程的事件参数
    /// </summary>
    public class DownLoadEventArgs
    {
        /// <summary>
        /// Not set by either constructor, so it starts as the default DownLoadState value until
        /// State is assigned.
        /// </summary>
        private DownLoadState state;
        private string m_RequestUrl = "";
        private string m_FullFilePath = "";
        private string m_FileName = "";
        private long m_Length = 0;
        private long m_ReceiveLength = 0;
        private long m_Speed = 0;
        /// <summary>
        /// Starts false; only the Cancel setter changes it.
        /// </summary>
        private bool m_Cancel = false;

        /// <summary>
        /// Same as the six-argument form with speed 0.
        /// </summary>
        public DownLoadEventArgs(string requestUrl, string fullFilePath, string fileName, long length, long receiveLength)
            : this(requestUrl, fullFilePath, fileName, length, receiveLength, 0)
        {
        }

        public DownLoadEventArgs(string requestUrl, string fullFilePath, string fileName, long length, long receiveLength, long speed)
        {
            m_RequestUrl = requestUrl;
            m_FullFilePath = fullFilePath;
            m_FileName = fileName;
            m_Length = length;
            m_ReceiveLength = receiveLength;
            m_Speed = speed;
        }

        public DownLoadState State { get { return state; } set { state = value; } }
        public string RequestUrl { get { return m_RequestUrl; } }
        public string FullFilePath { get { return m_FullFilePath; } }
        public string FileName { get { return m_FileName; } }
        public long Length { get { return m_Length; } }
        public long ReceiveLength { get { return m_ReceiveLength; } set { m_ReceiveLength = value; } }
        public long Speed { get { return m_Speed; } set { m_Speed = value; } }
        public bool Cancel { get { return m_Cancel; } set { m_Cancel = value; } }
    }
}
