/*
 * Carries the details of one device. SerialNumber can be read and written. The other fields can
 * only be set from outside. Strings start as null and numbers as zero.
 */
using System;

namespace SymbianDevice
{
    public class SymbianDeviceInfo
    {
        /// <summary>
        /// Stays null until a serial number is assigned.
        /// </summary>
        private String m_serialNumber = null;

        public String SerialNumber
        {
            get { return m_serialNumber; }
            set { m_serialNumber = value; }
        }

        private String m_friendlyName = null;

        public String FriendlyName
        {
            set { m_friendlyName = value; }
        }

        private String m_mode = null;

        public String Mode
        {
            set { m_mode = value; }
        }

        private String m_manufacturer = null;

        public String Manufacturer
        {
            set { m_manufacturer = value; }
        }

        /// <summary>
        /// This and the other UInt32 fields are unsigned, so a negative int has to be cast before
        /// it can be assigned.
        /// </summary>
        private UInt32 m_numberOfItems = 0;

        public UInt32 NumberOfItems
        {
            set { m_numberOfItems = value; }
        }

        private UInt32 m_deviceID = 0;

        public UInt32 DeviceID
        {
            set { m_deviceID = value; }
        }

        private UInt32 m_Media = 0;

        public UInt32 Media
        {
            set { m_Media = value; }
        }

        private String m_deviceName = null;

        public String DeviceName
        {
            set { m_deviceName = value; }
        }

        private String m_Address = null;

        public String Address
        {
            set { m_Address = value; }
        }


        /// <summary>
        /// The state is kept as a raw number with no meaning assigned to it here.
        /// </summary>
        private UInt32 m_state = 0;

        public UInt32 State
        {
            set { m_state = value; }
        }

        /// <summary>
        /// PriviZo.Startup() runs once, before the first instance is created or any static member
        /// is used.
        /// </summary>
        static SymbianDeviceInfo()
        {
            PriviZo.Startup();
        }

    }
}
