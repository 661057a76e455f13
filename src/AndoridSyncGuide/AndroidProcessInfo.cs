/*
 * Holds one process entry of an Android device: user, PID, parent PID, sizes, name and state.
 * Every property is write-only, so values go in through setters and are read only inside the
 * class.
 */
namespace AndoridSyncGuide
{
    public class AndroidProcessInfo
    {
        #region "属性"

        /// <summary>
        /// 设置进程用户
        /// </summary>
        public string User
        {
            set { user = value; }
        }

        /// <summary>
        /// 设置进程PID
        /// </summary>
        public int Pid
        {
            set { pid = value; }
        }

        /// <summary>
        /// 设置PPID
        /// </summary>
        public int Ppid
        {
            set { ppid = value; }
        }

        /// <summary>
        /// 设置进程总量
        /// </summary>
        public long Size
        {
            set { size = value; }
        }

        /// <summary>
        /// 设置进程实际占用的内存
        /// </summary>
        public long Rss
        {
            set { rss = value; }
        }

        /// <summary>
        /// 设置进程名称
        /// </summary>
        public string Name
        {
            set { name = value; }
        }

        /// <summary>
        /// 设置进程状态
        /// </summary>
        public AndroidProcessState State
        {
            set { state = value; }
        }

       #endregion

        #region "字段"
        //进程
        private string user = "";

        /// <summary>
        /// Pid and Ppid hold -1 until their setters run.
        /// </summary>
        private int pid = -1;

        private int ppid = -1;

        /// <summary>
        /// Both sizes start at 0 until set.
        /// </summary>
        private long size = 0;

        private long rss = 0;

        private string name = "";

        /// <summary>
        /// The state starts as Unknow until a value is set.
        /// </summary>
        private AndroidProcessState state = AndroidProcessState.Unknow;

        #endregion
    }
}
