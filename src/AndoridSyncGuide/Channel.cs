/*
 * Sends requests of one business type to the helper service on the phone and turns the replies
 * into objects. A request is the business code followed by the caller's bytes. It is wrapped in a
 * DataPackage with a fresh id and passed to ChannelManager for the device. The reply is checked
 * for an error token and for a matching id before its reader is handed back. The private Execute
 * never throws: it stores the failure in LastException and returns null, which the generic
 * QueryEntities and Execute turn into default(T).
 */
using System;
using System.Threading;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 通讯通道
    /// </summary>
    public partial class Channel : IChannel
    {
        /// <summary>
        /// The leading byte that the private QueryEntities writes before the table name.
        /// </summary>
        public const byte QUERY = 99;

        #region "字段"

        private AndroidDevice device = null;

        /// <summary>
        /// 上次错误
        /// </summary>
        ChannelException mLastException = null;

        /// <summary>
        /// 业务类型
        /// </summary>
        private int business = 0;

        /// <summary>
        /// 通讯超时时间
        /// </summary>
        private int mTimeOut = int.MaxValue;

        #endregion

        #region "事件"

        /// <summary>
        /// 通知事件
        /// </summary>
        public event EventHandler<NotifyEventArgs> Notify;

        #endregion

        #region "构造函数"

        /// <summary>
        /// Passes the enum as its int value, so both constructors store the same business code.
        /// </summary>
        internal Channel(AndroidDevice device, BusinessType business)
            : this(device, (int)business)
        { }

        internal Channel(AndroidDevice device, int business)
        {
            this.device = device;
            this.business = business;
        }

        #endregion

        #region "属性"

        /// <summary>
        /// 设置通讯超时时间
        /// </summary>
        public int TimeOut
        {
            set { mTimeOut = value; }
        }

        /// <summary>
        /// 获取业务类型
        /// </summary>
        public int Business
        {
            get { return business; }
        }

        /// <summary>
        /// 获取或设置上次错误
        /// </summary>
        public ChannelException LastException
        {
            get { return mLastException; }
            set { mLastException = value; }
        }
        #endregion


        #region "方法"

        /// <summary>
        /// 查询数据表格
        /// </summary>
        /// <typeparam name="T">数据表格条目类型</typeparam>
        /// <param name="tableName">数据表格名称</param>
        /// <param name="columns">获取的列名</param>
        /// <param name="condition">查询条件</param>
        /// <param name="sort">排序方式</param>
        /// <returns>表格条目</returns>
        /// <exception cref="ChannelException">查询出错</exception>
        public T QueryEntities<T>(string tableName, string[] columns, string condition, string sort) where T : IStreamData
        {
            // A null reader is allowed in using; nothing is disposed then. Otherwise the reader is
            // closed once the object is filled.
            using (ByteReader reader = this.QueryEntities(tableName, columns, condition, sort))
            {
                if (reader != null && mLastException == null)
                {
                    // T needs a public parameterless constructor. Without one, Activator throws
                    // here, outside the error capture of the private Execute, so the exception
                    // reaches the caller.
                    T data = (T)System.Activator.CreateInstance(typeof(T));
                    data.FromStream(reader);
                    return data;
                }
            }
            // Reached when the request failed; LastException tells why, and a reference type T
            // comes back null.
            return default(T);
        }

        /// <summary>
        /// 同步执行
        /// </summary>
        /// <typeparam name="T">对象类型</typeparam>
        /// <param name="entity">执行数据条目</param>
        /// <returns>执行结果</returns>
        public T Execute<T>(IStreamData entity) where T : IStreamData
        {
            using (ByteWriter writer = new ByteWriter())
            {
                // entity must not be null, because its serialized bytes become the request body.
                entity.ToStream(writer);

                using (ByteReader reader = this.Execute(writer))
                {
                    if (reader != null && mLastException == null)
                    {
                        T data = (T)System.Activator.CreateInstance(typeof(T));
                        data.FromStream(reader);

                        return data;
                    }
                }
            }

            return default(T);
        }

        /// <summary>
        /// Shared by every Channel in the process. Interlocked.Increment hands out 1, 2, 3 and so
        /// on without two threads getting the same id.
        /// </summary>
        private static int lastPackageID = 0;

        /// <summary>
        /// 查询数据表格: QUERY, 表名, 列名, 条件, 排序
        /// </summary>
        private ByteReader QueryEntities(string tableName, string[] columns, string condition, string sort)
        {
            using (ByteWriter writer = new ByteWriter())
            {
                writer.Write(QUERY);
                writer.Write(tableName);
                // The request is the QUERY byte, table name, column count, each column, condition
                // and sort. columns must not be null, since its Length is read before anything is
                // sent. A null condition or sort goes out as an empty string.
                writer.Write(columns.Length);
                foreach (string column in columns) writer.Write(column);
                writer.Write(condition ?? string.Empty);
                writer.Write(sort ?? string.Empty);
                return this.Execute(writer);
            }
        }

        /// <summary>
        /// 发送请求 (业务类型 + 请求数据) 并等待手机服务的应答; 出错时记下 LastException 并返回 null
        /// </summary>
        private ByteReader Execute(ByteWriter writer)
        {
            // Cleared first, so LastException describes this call only, not an earlier one.
            mLastException = null;
            try
            {
                using (ByteWriter request = new ByteWriter())
                {
                    request.Write(business);
                    // MemoryStream.ToArray returns everything written so far, whatever the
                    // stream's current position.
                    request.Write(((System.IO.MemoryStream)writer.BaseStream).ToArray());
                    int id = Interlocked.Increment(ref lastPackageID);
                    using (DataPackage package = new DataPackage(id, ((System.IO.MemoryStream)request.BaseStream).ToArray()))
                    {
                        // Blocks until the phone answers; a transport failure throws and lands in
                        // the catch below.
                        DataPackage reply = ChannelManager.Create(device).Request(package);
                        ByteReader reader = reply.CreateReader();
                        // The error token is checked before the id, so an error reply is reported
                        // with the phone's own message even when its id does not match.
                        if (reader.Peek(ChannelException.TOKEN))
                        {
                            mLastException = new ChannelException(reader);
                        }
                        else if (reply.PackageID != id)
                        {
                            // For example, request 7 answered by package 6 gives "Unexpected reply
                            // 6 to request 7". A reply whose header lacks the DataPackage token
                            // keeps id 0, which matches no id counted up from 1.
                            mLastException = new ChannelException("Unexpected reply " + reply.PackageID + " to request " + id, null);
                        }
                        else
                        {
                            // On success the reader is returned open, and the caller must dispose
                            // it.
                            return reader;
                        }
                        // Reached only on the two error paths, so a reader that won't be returned
                        // is closed here.
                        reader.Close();
                    }
                }
            }
            catch (Exception e)
            {
                // Any exception is turned into this message, including one thrown while reading
                // the phone's error message, and the original is kept as the inner exception.
                mLastException = new ChannelException("The helper service on the phone does not answer: " + e.Message, e);
            }
            return null;
        }
        #endregion
    }

    /// <summary>
    /// An error of the helper service on the phone: a reply that starts with TOKEN and holds the
    /// message, or a request that got no reply.
    /// </summary>
    public class ChannelException : Exception
    {
        /// <summary>
        /// The four bytes that start a reply carrying an error instead of data. They differ from
        /// DataPackage.TOKEN only in the last byte.
        /// </summary>
        public static readonly byte[] TOKEN = { (byte)'n', (byte)'d', (byte)'!', (byte)'E' };

        public ChannelException(ByteReader reader)
            : base(ReadMessage(reader))
        {
        }

        public ChannelException(string message, Exception inner)
            : base(message, inner)
        {
        }

        private static string ReadMessage(ByteReader reader)
        {
            // Reads past the token first; the message string follows it.
            reader.ReadBytes(TOKEN.Length);
            return reader.ReadString();
        }
    }
}
