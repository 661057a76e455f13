/*
 * Describes one application: name, vendor, version, description, parent name, UID, two sizes, and
 * type and option numbers. Each property only stores into its private field. The empty constructor
 * leaves strings null and numbers zero, so whoever builds one sets the properties afterwards.
 */
using System;


namespace SymbianDevice
{
    public class SymbianApplication
    {
        /// <summary>
        /// Unsigned 32-bit, so values run from 0 to 4,294,967,295.
        /// </summary>
        private uint m_Size;
        public uint Size { set { m_Size = value; } }

        private string m_Name;
        public string Name { set { m_Name = value; } }

        private string m_Description;
        public string Description { set { m_Description = value; } }

        private string m_Vendor;
        public string Vendor { set { m_Vendor = value; } }

        private string m_Version;
        public string Version { set { m_Version = value; } }

        private string m_ParentAppNam;
        public string ParentAppNam { set { m_ParentAppNam = value; } }

        private uint m_ApplicationSize;
        public uint ApplicationSize { set { m_ApplicationSize = value; } }

        private uint m_ApplicationType;
        public uint ApplicationType { set { m_ApplicationType = value; } }

        private string m_UID;
        public string UID { set { m_UID = value; } }

        private uint m_Options;
        public uint Options { set { m_Options = value; } }

        private string m_Value;
        public string Value { set { m_Value = value; } }

        public SymbianApplication() { }
    }
}
