/*
 * Describes one file: name, attribute bits, creation time, size and MIME type. The properties only
 * set private fields, which keep their defaults until set, such as DateTime.MinValue for the time.
 */
using System;


namespace SymbianDevice
{
    public class SymbianFile
    {
        private string m_name;
        public string Name { set { m_name = value; } }

        private uint m_attributes;
        public uint Attributes { set { m_attributes = value; } }

        private DateTime m_creationTime;
        public DateTime CreationTime { set { m_creationTime = value; } }

        private uint m_fileSize;
        public uint FileSize { set { m_fileSize = value; } }

        private string m_MIMEType;
        public string MIMEType { set { m_MIMEType = value; } }

        public SymbianFile() { }
    }
}
