/*
 * Supplies a 24-byte key assembled in code, along with two fixed page addresses.
 */
namespace PriviZo.SDK.Utility
{
    using System;
    using System.Collections.Generic;

    public static class SecurityHelper
    {
        /// <summary>
        /// Builds a new array on every call, so a caller that alters the result does not change
        /// later keys.
        /// </summary>
        private static byte[] GetKey()
        {
            byte[] buffer = new byte[0x18];
            byte[] buffer2 = new byte[] { 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00 };
            buffer2.CopyTo(buffer, 0);
            byte num = 0x17;
            // Sets indices 9 through 15 each to its own index value.
            for (int i = 9; i < 0x10; i++)
            {
                buffer[i] = (byte) i;
            }
            // Copies in reverse, with index j taking index 23 minus j: j=1 reads 22 and j=7 reads
            // 16. Index 0 keeps its value from buffer2.
            for (int j = 1; j < 8; j++)
            {
                buffer[j] = buffer[num - j];
            }
            return buffer;
        }

        public static byte[] DesKey
        {
            get
            {
                return GetKey();
            }
        }

        public static string ServerUrl
        {
            get { return "http://content.example/showpage.aspx?k=PI258";}
        }

        public static string ServerADUrl
        {
            get { return "http://content.example/AdPage.aspx?k=PI258"; }
        }
    }
}
