/*
 * Describes one folder: name, attribute bits, creation time, label and memory type as text. The
 * properties only store into private fields, which stay at defaults until set.
 */
using System;


namespace SymbianDevice
{
    public class SymbianFolder
    {
        private string m_name;
        public string Name { set { m_name = value; } }

        private uint m_attributes;
        public uint Attributes { set { m_attributes = value; } }

        private DateTime m_creationTime;
        public DateTime CreationTime { set { m_creationTime = value; } }

        private string m_label;
        public string Label { set { m_label = value;} }

        private string m_MemoryType;
        public string MemoryType {set {m_MemoryType = value; } }

        public SymbianFolder() { }
    }
}
