/*
 * Lets handlers see a pending delete on the phone and veto it through a writable Cancel flag.
 */
using System;

namespace PriviZo.Mobile.iPhone
{
    public class iPhoneDirectoryOrFileDeletingEventArgs : EventArgs
    {
        private string m_filename;
        private bool m_isDir;
        private bool m_cancel;

        public iPhoneDirectoryOrFileDeletingEventArgs(string filename, bool isDir,
            bool cancel)
        {
            m_filename = filename;
            m_isDir = isDir;
            m_cancel = cancel;
        }

        public string FileName { get; }

        public string FullPath
        {
            get { return m_filename; }
        }

        public bool IsDir
        {
            get { return m_isDir; }
        }

        public bool Cancel
        {
            get { return m_cancel; }
            // The constructor's cancel argument is only the starting value; any handler may
            // overwrite it, and with several handlers the last write wins.
            set { m_cancel = value; }
        }
    }
}
