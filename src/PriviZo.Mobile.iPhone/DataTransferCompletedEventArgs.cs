/*
 * Carries the outcome of a transfer between phone and computer to event handlers: a success flag,
 * the phone-side and computer-side paths, an error message and a numeric result code. Every value
 * is fixed at construction except ResultCode.
 */
using System;

namespace PriviZo.Mobile.iPhone
{
    public class DataTransferCompletedEventArgs : EventArgs
    {
        private bool m_blnSuccess = false;
        private string m_fileOnPhone = "";
        private string m_fileOnPC = "";
        private string m_LastErrMsg = "";
        private int M_ResultCode;

        /// <summary>
        /// Chains to the five-argument constructor with a result code of 0, so callers that omit
        /// the code always see ResultCode 0.
        /// </summary>
        public DataTransferCompletedEventArgs(bool success, string fileOnPhone, string fileOnPC,
            string LastErrMsg)
            : this(success, fileOnPhone, fileOnPC, LastErrMsg, 0)
        {
        }

        public DataTransferCompletedEventArgs(bool success, string fileOnPhone, string fileOnPC,
            string LastErrMsg, int ResultCode)
        {
            m_blnSuccess = success;
            this.m_fileOnPhone = fileOnPhone;
            this.m_fileOnPC = fileOnPC;
            this.m_LastErrMsg = LastErrMsg;
            this.M_ResultCode = ResultCode;
        }

        public bool Success
        {
            get { return m_blnSuccess; }
        }

        public string fileOnPhone
        {
            get { return m_fileOnPhone; }
        }

        public string fileOnPC
        {
            get { return m_fileOnPC; }
        }

        public string LastErrMsg
        {
            get { return m_LastErrMsg; }
        }

        /// <summary>
        /// ResultCode is the only property with a setter, so a handler can change it after the
        /// event is raised, and later readers of the same instance see the change.
        /// </summary>
        public int ResultCode
        {
            get { return M_ResultCode; }
            set { M_ResultCode = value; }
        }
    }
}
