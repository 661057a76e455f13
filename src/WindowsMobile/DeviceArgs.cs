/*
 * Event data that carries a device's identity strings, each held in a private field and exposed
 * through a plain read/write property with no checks or conversion.
 */
using System;

namespace WindowsMobile
{
    public class DeviceArgs : EventArgs
    {

        /// <summary>
        /// Every field starts as an empty string, so a property that was never assigned reads as ""
        /// rather than null; the setters still accept null.
        /// </summary>
        private string model = string.Empty;
        private string manufacturer = string.Empty;
        private string cpumodel = string.Empty;
        private string revision = string.Empty;
        private string serial = string.Empty;
        private string subscriber = string.Empty;

        public string Model
        {
            get { return model; }
            set { model = value; }
        }
        public string Manufacturer
        {
            get { return manufacturer; }
            set { manufacturer = value; }
        }
        public string CPUModel
        {
            get { return cpumodel; }
            set { cpumodel = value; }
        }
        public string Revision
        {
            get { return revision; }
            set { revision = value; }
        }
        public string Serial
        {
            get { return serial; }
            set { serial = value; }
        }
        /// <summary>
        /// Permits reading the Subscriber Identifier, if present
        /// </summary>
        public string Subscriber
        {
            // An absent subscriber identifier therefore shows up as an empty string.
            get { return subscriber; }
            set { subscriber = value; }
        }
    }
}
