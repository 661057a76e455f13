using System;
using System.Runtime.InteropServices;

namespace SymbianDevice.Utils
{
    /// <summary>
    /// Copies native memory into a managed array, so reading later does not depend on the native
    /// pointer staying valid.
    /// </summary>
    public class Win32DataReader
    {
        byte[] stream;
        int startIndex;
        int streamLength;

        public Win32DataReader(ref IntPtr unManagerPtr, int length)
        {
            // When length is zero or negative nothing is copied, stream stays null and the data
            // length is 0. IsEnd is then true at once.
            if (length > 0)
            {
                //常规变量分配
                stream = new byte[length];
                Marshal.Copy(unManagerPtr, stream, 0, length);
                streamLength = length;
                startIndex = 0;
            }
            else
            {
                streamLength = 0;
                startIndex = 0;
            }

        }

        public int DataLength
        {
            get { return streamLength; }
        }

        public int ReadedPosition
        {
            get { return startIndex; }
        }

        public bool IsEnd
        {
            get { return startIndex >= streamLength; }
        }
    }
}
