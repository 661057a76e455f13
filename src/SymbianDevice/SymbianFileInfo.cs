/*
 * Describes an entry with name, MIME type, attribute bits, time, size and counts of subfolders and
 * files. The properties only set private fields. The attribute property is spelled Attribues, so
 * callers must use that spelling.
 */
using System;


namespace SymbianDevice
{
    public class SymbianFileInfo
    {
        private string m_fileName;
        public string FileName { set { m_fileName = value; } }

        private string m_mimeType;
        public string MimeType { set { m_mimeType = value; } }

        private uint m_attribues;
        public uint Attribues { set { m_attribues = value; } }

        private DateTime m_fileTime;
        public DateTime FileTime { set { m_fileTime = value; } }

        private uint m_fileSize;
        public uint FileSize { set { m_fileSize = value; } }

        private uint m_subDirCount;
        public uint SubDirCount { set { m_subDirCount = value; } }

        private uint m_subFileCount;
        public uint SubFileCount { set { m_subFileCount = value; } }

        public SymbianFileInfo() { }
    }
}
