namespace AndoridSyncGuide
{
    public class Logger
    {
        /// <summary>
        /// Created eagerly as a single instance; logging is off until Enable is set.
        /// </summary>
        private static readonly Logger instance = new Logger();
        private bool enable = false;
        private string logfolder = string.Empty;

        private Logger()
        {

        }

        public static Logger Instance
        {
            get { return instance; }
        }

        public bool Enable
        {
            set { enable = value; }
        }

        public string LogFolder
        {
            set { logfolder = value; }
        }
    }
}
