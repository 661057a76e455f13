/*
 * Builds and reads the framed packets exchanged with the phone. Each packet starts with a 16-byte
 * header: the TOKEN bytes, the flag, the data length and the package id, followed by the payload.
 * The data length counts the 4-byte id field plus the payload, so an empty packet holds 4, which
 * is what IsEmpty tests. The id constructors write outgoing packets into a MemoryStream, and
 * ToArray takes them out. The Stream constructor parses an incoming packet, and CreateReader reads
 * its payload after skipping the header.
 */
using System;
using System.IO;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 数据包
    /// </summary>
    public class DataPackage : IDisposable
    {
        #region "常量"

        /// <summary>
        /// 头部长度
        /// </summary>
        internal const int HEADER_SIZE = 16;

        #endregion

        #region "字段"

        /// <summary>
        /// 数据标记
        /// </summary>
        internal static readonly byte[] TOKEN = { (byte)'n', (byte)'d', (byte)'!', (byte)'#' };

        /// <summary>
        /// 数据包数据标记
        /// </summary>
        private PackageFlag flag = PackageFlag.ExceptionEnabled | PackageFlag.StreamEnabled;

        /// <summary>
        /// 数据包数据长度
        /// </summary>
        private int dataLenth = 4;

        /// <summary>
        /// 数据包标识符
        /// </summary>
        private int packageID = 0;

        /// <summary>
        /// 数据包数据流
        /// </summary>
        protected Stream mStream = null;
        #endregion

        #region "属性"

        /// <summary>
        /// 获取包的总长度
        /// </summary>
        public int TotalLenth
        { get { return mStream == null ? 0 : (int)mStream.Length; } }

        /// <summary>
        /// 获取数据包中数据长度
        /// </summary>
        public int DataLenth
        { get { return dataLenth; } }

        /// <summary>
        /// 获取数据包标识符
        /// </summary>
        public int PackageID
        { get { return packageID; } }

        /// <summary>
        /// 数据包是否为空
        /// </summary>
        public bool IsEmpty
        { get { return dataLenth <= 4; } }

        /// <summary>
        /// 获取数据包标志
        /// </summary>
        public PackageFlag Flag
        { get { return flag; } }
            
        #endregion

        #region "构造函数"

        /// <summary>
        /// 初始化<see cref="DataPackage"/>对象，并指定标记。
        /// </summary>
        /// <param name="id">标记</param>
        public DataPackage(int id)
            : this(id, (IStreamData)null)
        { }

        /// <summary>
        /// 初始化<see cref="DataPackage"/>对象，并指定标记,以及初始数据。
        /// </summary>
        /// <param name="id">标记</param>
        /// <param name="data">数据包数据</param>
        public DataPackage(int id, IStreamData data)
        {
            // The header is written in the order the Stream constructor reads it back: token,
            // flag, length, id.
            packageID = id;
            mStream = new MemoryStream();

            ByteWriter writer = new ByteWriter(mStream);
            writer.Write(DataPackage.TOKEN);
            writer.Write((int)flag);
            writer.Write(dataLenth); //数据包初始长度
            writer.Write(packageID); //数据包标记

            if (data != null)
            {
                // After the header the position is 16, so end is 12, where the id starts;
                // measuring from there makes the length include the id's 4 bytes.
                long end = writer.BaseStream.Position - 4;

                data.ToStream(writer);

                // Example: a 10-byte payload leaves the stream 26 bytes long, which gives 26 − 12
                // = 14.
                dataLenth = (int)(writer.BaseStream.Length - end);

                if (dataLenth > 0)
                {
                    // The length field follows the token and the flag.
                    writer.BaseStream.Position = DataPackage.TOKEN.Length + 4;
                    // Overwrites the placeholder length of 4 written above.
                    writer.Write(dataLenth);
                    // Moves back to the end, so any later write appends instead of overwriting the
                    // id.
                    writer.BaseStream.Position = writer.BaseStream.Length;
                }
            }
        }

        /// <summary>
        /// 初始化<see cref="DataPackage"/>对象，并指定标记,以及初始数据。
        /// </summary>
        /// <param name="id">标记</param>
        /// <param name="data">数据包数据</param>
        public DataPackage(int id, byte[] data)
        {
            packageID = id;
            // Here the length is known before the header is written: 4 for the id plus the bytes,
            // so 10 bytes give 14. Null data leaves 4, an empty packet.
            if (data != null) dataLenth = data.Length + 4;

            mStream = new MemoryStream();

            ByteWriter writer = new ByteWriter(mStream);
            writer.Write(DataPackage.TOKEN);
            writer.Write((int)flag);
            writer.Write(dataLenth); //数据包初始长度
            writer.Write(packageID); //数据包标记

            if (data != null)
            {
                writer.Write(data);
            }
        }

        /// <summary>
        /// 使用指定的流初始化<see cref="DataPackage"/>对象。
        /// </summary>
        /// <param name="stream">数据包数据流</param>
        internal DataPackage(Stream stream)
        {
            mStream = stream;
            // Reading always starts at the beginning, whatever position the caller's stream had.
            mStream.Position = 0;

            BinaryReader reader = new BinaryReader(mStream);
            char[] token = reader.ReadChars(TOKEN.Length);
            // The four bytes are read as chars and compared one by one. If fewer arrive or any
            // differs, the flag, length and id keep their defaults: both flags, 4 and 0.
            if (token.Length >= TOKEN.Length && TOKEN[0] == (byte)token[0] && TOKEN[1] == (byte)token[1] && TOKEN[2] == (byte)token[2] && TOKEN[3] == (byte)token[3])
            {
                flag = (PackageFlag)reader.ReadInt32();
                dataLenth = reader.ReadInt32();
                packageID = reader.ReadInt32();
            }
        }

        #endregion

        /// <summary>
        /// 数据包的全部字节
        /// </summary>
        internal byte[] ToArray()
        {
            // The cast throws unless the packet's stream is a MemoryStream; the result is the
            // whole packet, header included.
            return ((MemoryStream)mStream).ToArray();
        }

        /// <summary>
        /// 读取包头之后的数据
        /// </summary>
        internal ByteReader CreateReader()
        {
            // The reader is given this package's own stream, positioned just past the 16-byte
            // header.
            mStream.Position = HEADER_SIZE;
            return new ByteReader(mStream);
        }

        public void Dispose()
        {
            // A null stream is skipped.
            if (mStream != null) mStream.Dispose();
        }
    }
}
