/*
 * Plain settable record of a window's HWND and PID plus its Name and Path. The strings start empty
 * rather than null, the numbers start at 0, and nothing is checked on set.
 */
namespace WindowsMobile
{
    public class WindowItem
    {
        string strName = string.Empty;
        string strPath = string.Empty;

        int iHWND;
        public int HWND
        {
            set { iHWND = value; }
            get { return iHWND; }
        }

        int iPID;
        public int PID
        {
            set { iPID = value; }
            get { return iPID; }
        }

        public string Name
        {
            set { strName = value; }
            get { return strName; }
        }

        public string Path
        {
            set { strPath = value; }
            get { return strPath; }
        }

    }
}
