/*
 * Tells handlers how deleting a path on the phone turned out: the path, whether it was a
 * directory, whether it succeeded and any exception.
 */
using System;

namespace PriviZo.Mobile.iPhone
{
    public class iPhoneDirectoryOrFileDeletedEventArgs : EventArgs
    {
        private string m_filename;
        private bool m_isDir;
        private bool m_success;
        private Exception m_err;

        public iPhoneDirectoryOrFileDeletedEventArgs(string filename, bool isDir,
            bool success, Exception err)
        {
            m_filename = filename;
            m_isDir = isDir;
            m_success = success;
            m_err = err;
        }

        public object FileName { get; }

        public string FullPath
        {
            get { return m_filename; }
        }

        public bool IsDir
        {
            get { return m_isDir; }
            // IsDir, Success and err have internal setters, so code in this assembly can revise an
            // instance while outside handlers can only read it.
            internal set { m_isDir = value; }
        }

        public bool Success
        {
            get { return m_success; }
            internal set { m_success = value; }
        }

        public Exception err
        {
            get { return m_err; }
            internal set { m_err = value; }
        }
    }
}
