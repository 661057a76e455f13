/*
 * Plain settable record of a process's PID, Name and Path. The strings start empty rather than
 * null, PID starts at 0, and nothing is checked on set.
 */
namespace WindowsMobile
{
    public class ProcessItem
    {
        string strName = string.Empty;
        string strPath = string.Empty;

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
