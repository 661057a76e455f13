/*
 * Reads numbers, strings and byte runs in order from a byte array, which is how Symbian and
 * SMSSync parse the agent's answers. Each read advances the position and throws
 * InvalidDataException rather than running past the end. Numbers use the machine's byte order
 * through BitConverter.
 */
namespace SymbianDevice.Utils
{
    public class Win32ByteReader
    {
        private const string ErrorOverflow = "Reading Overflow";

        /// <summary>
        /// Keeps the caller's array itself, so later changes to that array show through.
        /// </summary>
        public Win32ByteReader(ref byte[] buffer)
        {
            bBuffer = buffer;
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
            get { return posIndex >= bBufferLength; }
        }

        public int ReadInt32() { return System.BitConverter.ToInt32(ReadBytes(4), 0); }

        public uint ReadUInt32() { return System.BitConverter.ToUInt32(ReadBytes(4), 0); }

        public ushort ReadUInt16() { return System.BitConverter.ToUInt16(ReadBytes(2), 0); }

        /// <summary>
        /// A string: its length in bytes, then UTF-16LE.
        /// </summary>
        public string ReadString()
        {
            // The length prefix counts bytes, not characters, so 6 bytes give 3 UTF-16 characters
            // and 0 gives an empty string.
            return System.Text.Encoding.Unicode.GetString(ReadBytes(ReadInt32()));
        }

        public byte[] ReadBytes(int count)
        {
            // Negative counts and reads past the end both throw before the position moves. For
            // example, with 10 bytes at position 8, ReadInt32 throws and the position stays 8.
            if (count < 0 || posIndex + count > bBufferLength)
                throw new System.IO.InvalidDataException(ErrorOverflow);
            byte[] data = new byte[count];
            System.Array.Copy(bBuffer, posIndex, data, 0, count);
            posIndex += count;
            return data;
        }
    }
}
