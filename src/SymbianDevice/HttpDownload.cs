namespace SymbianDevice
{
	/// <summary>
	/// Http协议的单线程，整体文件下载(支持HTTP协议整体文件流下载、支持断点续传)
	/// </summary>
	public class HttpDownload
	{
        /// <summary>
        /// Stored per instance but not read by any shown member.
        /// </summary>
        private string mReferer = "http://referer.example";

		#region 构造函数
		/// <summary>
		/// 构造函数
		/// </summary>
		public HttpDownload()
		{ 
		}
		#endregion
	}
}
