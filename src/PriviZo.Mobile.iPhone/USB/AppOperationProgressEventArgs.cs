/*
 * Carries an app operation's status, message, percentage and an untyped verbose payload to
 * AppOperationProgress handlers; each property reads and writes one field.
 */
using System;
using System.ServiceProcess;



namespace PriviZo.Mobile.iPhone.USB{
    public class AppOperationProgressEventArgs : EventArgs{
        private AppOperationStatus m_status;
        private string m_message;
        /// <summary>
        /// Typed as object so any value fits; the three-argument constructor leaves it null.
        /// </summary>
        private object m_verboseMessage;
        private int m_percentage;

        /// <summary>
        /// Leaves status at its enum default, message and verbose payload null and percentage 0,
        /// for callers that set the properties afterwards.
        /// </summary>
        public AppOperationProgressEventArgs() {

        }

        public AppOperationProgressEventArgs(AppOperationStatus status, string message, int percentage) {
            this.m_status = status;
            this.m_message = message;
            this.m_percentage = percentage;
        }

        public AppOperationStatus Status {
            get { return this.m_status; }
            set { this.m_status = value; }
        }

        public string Message {
            get { return this.m_message; }
            set { this.m_message = value; }
        }

        public int Percentage {
            get { return this.m_percentage; }
            set { this.m_percentage = value; }
        }

        public object VerboseMessage {
            get { return this.m_verboseMessage; }
            set { this.m_verboseMessage = value; }
        }
    }
}
