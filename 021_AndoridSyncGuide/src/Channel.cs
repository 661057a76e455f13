using System;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 通讯通道
    /// </summary>
    public partial class Channel : IChannel
    {
        /// <summary>
        /// Query request code for the phone service.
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
            // Returns default(T), which is null for reference types, when no reply came back or
            // the last call set an error.
            using (ByteReader reader = this.QueryEntities(tableName, columns, condition, sort))
            {
                if (reader != null && mLastException == null)
                {
                    // T needs a public parameterless constructor, or CreateInstance throws.
                    T data = (T)System.Activator.CreateInstance(typeof(T));
                    data.FromStream(reader);
                    return data;
                }
            }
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
            // The entity is serialized first and then sent in one synchronous call.
            using (ByteWriter writer = new ByteWriter())
            {
                entity.ToStream(writer);

                using (ByteReader reader = this.Execute(writer))
                {
                    // A reply is used only when no channel error was recorded for it.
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
        #endregion
    }
}
