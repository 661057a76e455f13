/*
 * Holds a Referer header value for HTTP downloads; the constructor does nothing.
 */
using System.Windows.Forms;

namespace AndoridSyncGuide
{ 
    public class HttpDownload
    {
        public HttpDownload() { }
        #region Property

        private string mReferer = "http://download.example";//伪装来源

        #endregion
    }
}
