using System.IO;

namespace AndoridSyncGuide
{
    /// <summary>
    /// Writes into a caller-supplied stream, or into a new in-memory stream when none is given.
    /// </summary>
    public class ByteWriter : BinaryWriter
    {
        public ByteWriter()
            : this(new MemoryStream())
        {
        }

        public ByteWriter(Stream stream)
            : base(stream)
        {
        }
    }

    public class ByteReader : BinaryReader
    {
        public ByteReader(byte[] buffer)
            : this(new MemoryStream(buffer))
        {
        }

        public ByteReader(Stream stream)
            : base(stream)
        {
        }

        /// <summary>
        /// Bytes left to read; it needs a seekable stream because it reads Length and Position.
        /// </summary>
        public long Available
        {
            get
            {
                return BaseStream.Length - BaseStream.Position;
            }
        }
    }
}
