/*
 * Holds the phone and local task folder paths taken from TaskManagerHelper and calls
 * PriviZo.Startup once, before the class is first used; each instance keeps its own map from
 * string keys to PhoneTask.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using TaskService;
using iPhone;

namespace TakeOverTask
{
    public class TakeOver
    {
        public static string PHONE_TASK_PATH = TaskManagerHelper.GetIphoneTaskPath();
        public static string PHONE_DONE_PATH = TaskManagerHelper.GetIphoneDonePath();

        public static string LOCAL_TASK_PATH = TaskManagerHelper.GetLocalTaskPath();
       
        private static TakeOver _instance = null;
        private Dictionary<string, PhoneTask> m_mapLocalTasks;        
       
        static TakeOver()
        {
            // Static field initializers run before this body, so the paths above are fetched
            // before PriviZo.Startup.
            PriviZo.Startup();
        }

        private TakeOver()
        {
            // Created empty here, so the map is never null once an instance exists.
            m_mapLocalTasks = new Dictionary<string, PhoneTask>();
        }

        public static TakeOver Instance
        {
            get
            {
                return _instance;
            }
        }
       
    }    
}
