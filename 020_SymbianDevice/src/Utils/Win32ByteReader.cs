namespace SymbianDevice.Utils
{
    /// <summary>
    /// Keeps the caller's array by reference. Changes the caller makes to the array's contents are
    /// visible to the reader.
    /// </summary>
    public class Win32ByteReader
    {
        private const string ErrorOverflow = "Reading Overflow";

        public Win32ByteReader(ref byte[] buffer)
        {
            bBuffer = buffer;
            // The length is captured once. An array's length cannot change, so this stays equal to
            // ByteBufferLength.
            bBufferLength = buffer.GetLength(0);
        }

        byte[] bBuffer;
        int bBufferLength;
        int posIndex = 0;

        public int ByteBufferLength
        {
            get { return bBuffer.GetLength(0); }
        }

        public int ReadPosition
        {
            get { return posIndex; }
        }

        public bool IsEnd
        {
            // The reader is at the end once the position reaches the length. An empty buffer is at
            // the end right away.
            get { return posIndex >= bBufferLength; }
        }
    }
}
