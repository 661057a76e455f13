/*
 * Exposes an open file on the device as a .NET Stream that keeps the native connection handle and
 * a 64-bit file handle. Because the constructor is private, instances are built only inside the
 * class; the static OpenRead and OpenWrite helpers route through Open with a FileAccess value. The
 * stored mode decides whether the stream reads or writes.
 */
using System;
using System.IO;

namespace PriviZo.Mobile.iPhone.USB
{
    internal partial class iDeviceFileStream : Stream
    {

        /// <summary>
        /// CanRead and CanWrite test only for Read and Write, so a stream in None mode reports
        /// neither.
        /// </summary>
        enum OpenMode
        {
            None = 0,
            Read = 2,
            Write = 3
        };

        private OpenMode mMode;
        private Int64 mHandle;
        private nint m_afcHandle;
        private string mName;
        
        private iDeviceFileStream(nint afcHandle, string name, Int64 handle, iDeviceFileStream.OpenMode mode)
        {
            this.m_afcHandle = afcHandle;
            this.mMode = mode;
            this.mHandle = handle;
            this.mName = name;
        }

        public string Name
        {
            get { return this.mName; }
        }

        public override bool CanRead
        {
            get { return mMode == OpenMode.Read; }
        }

        public override bool CanSeek
        {
            get { return false; }
        }

        public override bool CanTimeout
        {
            get { return true; }
        }

        public override bool CanWrite
        {
            get { return mMode == OpenMode.Write; }
        }

        public override long Length
        {
            get { throw new Exception("The method or operation is not implemented."); }
        }

        public override long Position
        {
            get
            {
                uint position = 0;
                // position starts at 0 and holds whatever AFCFileRefTell writes back; the 32-bit
                // value widens to long on return.
                MobileDevice.AFCFileRefTell(this.m_afcHandle, this.mHandle, ref position);
                return position;
            }
            set
            {
                // Forwards to Seek from the start of the file, so setting Position behaves like
                // Seek(value, Begin).
                this.Seek(value, System.IO.SeekOrigin.Begin);
            }
        }

        public static iDeviceFileStream OpenRead(nint afcHandle, string path)
        {
            return Open(afcHandle, path, System.IO.FileAccess.Read);
        }

        public static iDeviceFileStream OpenWrite(nint afcHandle, string path)
        {
            return Open(afcHandle, path, FileAccess.Write);
        }
    }
}
