/*
 * Appends timestamped lines to Android.log in the configured folder, one per Log call, each naming
 * the sender's type. Nothing is written until Enable is set to true.
 */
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

        public void Log(object sender, string message)
        {
            if (!enable) return;
            // With LogFolder left empty, the log goes to the current directory. A null sender
            // throws at GetType.
            System.IO.File.AppendAllText(System.IO.Path.Combine(logfolder, "Android.log"),
                System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + sender.GetType().Name + ": " + message + System.Environment.NewLine);
        }
    }
}
