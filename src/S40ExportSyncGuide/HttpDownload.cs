/*
 * Holds a fixed referer string, and the constructor does no work.
 */
using System.Windows.Forms;

namespace S40ExportSyncGuide
{
    public class HttpDownload
    {
        private string mReferer = "http://downloads.contoso.example";
        public HttpDownload()
        {
        }
    }
}
