/*
 * BinaryWriter and BinaryReader over memory streams, used by the records' stream methods; the
 * reader adds a remaining-byte count and a non-consuming look-ahead.
 */
using System.IO;

namespace AndoridSyncGuide
{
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

        public long Available
        {
            get
            {
                return BaseStream.Length - BaseStream.Position;
            }
        }

        /// <summary>
        /// Whether the next bytes are token; nothing is read.
        /// </summary>
        public bool Peek(byte[] token)
        {
            // The stream must be seekable; near the end ReadBytes returns fewer bytes and the
            // result is false, while an empty token gives true.
            long position = BaseStream.Position;
            byte[] next = ReadBytes(token.Length);
            BaseStream.Position = position;
            return System.Linq.Enumerable.SequenceEqual(next, token);
        }
    }
}
