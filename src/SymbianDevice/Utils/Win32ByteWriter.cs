using System;
using System.Drawing.Imaging;

namespace SymbianDevice.Utils
{
    /// <summary>
    /// 可用于生成字节数组的类。
    /// </summary>
    public class Win32ByteWriter
    {
        /// <summary>
        /// Fixed capacity; the buffer is allocated once at this size and never grows.
        /// </summary>
        private const int BufferSize = 8092;							//数据缓冲区长度
        private int posIndex = 0;										//当前缓冲区写位置索引

        /// <summary>
        /// 数据缓冲区
        /// </summary>
        public byte[] Buffer { get { return bBuffer; } }
        private byte[] bBuffer = new byte[BufferSize];

        /// <summary>
        /// 构造函数
        /// </summary>
        public Win32ByteWriter() { }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="bData">字节数组，表示需要将写入缓冲区的数据</param>
        public Win32ByteWriter(byte[] bData)
        {
            // Null or empty input leaves the buffer all zero. Input longer than BufferSize makes
            // Array.Copy throw.
            if ((bData != null) && (bData.GetLength(0) > 0))
                System.Array.Copy(bData, 0, bBuffer, 0, bData.GetLength(0));
        }

        /// <summary>
        /// 已写入的字节
        /// </summary>
        public byte[] ToArray()
        {
            byte[] data = new byte[posIndex];
            System.Array.Copy(bBuffer, data, posIndex);
            return data;
        }

        public void Write(int value) { WriteBytes(BitConverter.GetBytes(value)); }

        public void Write(uint value) { WriteBytes(BitConverter.GetBytes(value)); }

        public void Write(ushort value) { WriteBytes(BitConverter.GetBytes(value)); }

        /// <summary>
        /// A string goes as its length in bytes, then UTF-16LE, as the phone's agent reads it.
        /// </summary>
        public void Write(string value)
        {
            byte[] data = System.Text.Encoding.Unicode.GetBytes(value ?? string.Empty);
            Write(data.Length);
            WriteBytes(data);
        }

        /// <summary>
        /// Writes the bytes as they are; the buffer grows past BufferSize when they need it.
        /// </summary>
        public void WriteBytes(byte[] data)
        {
            if (posIndex + data.Length > bBuffer.Length)
                System.Array.Resize(ref bBuffer, Math.Max(bBuffer.Length * 2, posIndex + data.Length));
            System.Array.Copy(data, 0, bBuffer, posIndex, data.Length);
            posIndex += data.Length;
        }
    }
}
