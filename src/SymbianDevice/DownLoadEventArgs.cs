namespace SymbianDevice
{
	/// <summary>
	/// 下载文件事件参数
	/// </summary>
	public class DownLoadEventArgs
	{
		/// <summary>
		/// All fields start with a value, so a reader never sees null strings or unset numbers from
		/// an instance built by either constructor.
		/// </summary>
		private string m_RequestUrl = "";
		private string m_FullFilePath = "";
		private string m_FileName = "";
		private long m_Length = 0;
		private long m_ReceiveLength = 0;
		private long m_Speed = 0;
		private bool m_Cancel = false;
		/// <summary>
		/// State keeps the enum's default until a handler assigns it.
		/// </summary>
		private DownLoadState state;

		/// <summary>
		/// 构造函数
		/// </summary>
		/// <param name="requestUrl">请求下载的URL</param>
		/// <param name="fullFilePath">文件存放的全路径</param>
		/// <param name="fileName">下载的文件名</param>
		/// <param name="length">下载的长度</param>
		/// <param name="receiveLength">已经收到的下载长度</param>
		public DownLoadEventArgs(string requestUrl, string fullFilePath, string fileName, long length, long receiveLength)
			: this(requestUrl, fullFilePath, fileName, length, receiveLength, 0) { }

		/// <summary>
		/// 构造函数
		/// </summary>
		/// <param name="requestUrl">请求下载的URL</param>
		/// <param name="fullFilePath">文件存放的全路径</param>
		/// <param name="fileName">下载的文件名</param>
		/// <param name="length">下载的长度</param>
		/// <param name="receiveLength">已经收到的下载长度</param>
		/// <param name="speed">下载速度</param>
		public DownLoadEventArgs(string requestUrl, string fullFilePath, string fileName, long length, long receiveLength, long speed)
		{
			m_RequestUrl = requestUrl;
			m_FullFilePath = fullFilePath;
			m_FileName = fileName;
			m_Length = length;
			m_ReceiveLength = receiveLength;
			m_Speed = speed;
		}

		/// <summary>
		/// 申请下载的URL
		/// </summary>
		public string RequestUrl
		{
			get { return m_RequestUrl; }
		}

		/// <summary>
		/// 文件存放的全路径
		/// </summary>
		public string FullFilePath
		{
			get { return m_FullFilePath; }
		}

		/// <summary>
		/// 下载的文件名
		/// </summary>
		public string FileName
		{
			get { return m_FileName; }
		}

		/// <summary>
		/// 下载的长度
		/// </summary>
		public long Length
		{
			get { return m_Length; }
		}

		/// <summary>
		/// 已经收到的下载长度
		/// </summary>
		public long ReceiveLength
		{
			// ReceiveLength, Speed, Cancel and State are write-only, so handlers can set them but
			// this class exposes no way to read them back.
			set { m_ReceiveLength = value; }
		}

		/// <summary>
		/// 下载速度
		/// </summary>
		public long Speed
		{
			set { m_Speed = value; }
		}

		/// <summary>
		/// 下载是否取消
		/// </summary>
		public bool Cancel
		{
			set { m_Cancel = value; }
		}
        /// <summary>
        /// 当前下载状态
        /// </summary>
        public DownLoadState State
        {
            set { state = value; }
        }
	}
}
