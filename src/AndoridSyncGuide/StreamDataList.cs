using System;
using System.Collections.Generic;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 流数据列表
    /// </summary>
    /// <typeparam name="T">流数据类型</typeparam>
    public class StreamDataList<T> : List<T>, IStreamData where T :IStreamData
    {
        #region "方法"
        /// <summary>
        /// 将对象序列化到流
        /// </summary>
        /// <param name="writer">序列化流</param>
        public void ToStream(ByteWriter writer)
        {
            // The count comes first, then the items in order, as FromStream reads them.
            writer.Write(this.Count);
            for (int i = 0; i < this.Count; i++)
            {
                this[i].ToStream(writer);
            }
        }

        /// <summary>
        /// 从流中加载对象
        /// </summary>
        /// <param name="reader">序列化流</param>
        public void FromStream(ByteReader reader)
        {
            // Loading replaces the contents instead of adding to them.
            this.Clear();

            // The count is not checked, so a negative count adds nothing.
            int count = reader.ReadInt32();
            for (int i = 0; i < count; i++)
            {
                // T needs a public parameterless constructor.
                IStreamData data = (IStreamData)System.Activator.CreateInstance(typeof(T));
                if (data != null)
                {
                    data.FromStream(reader);
                    base.Add((T)data);
                }
            }
        }

       
        #endregion
    }
}
