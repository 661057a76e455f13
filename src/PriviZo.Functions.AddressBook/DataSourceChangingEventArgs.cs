/*
 * Event data with one read-write Cancel flag, which stays false until a handler sets it.
 */
using System;

namespace PriviZo.Functions.AddressBook
{
    public class DataSourceChangingEventArgs : System.EventArgs
    {
        private bool cancel;
        /// <summary>
        /// 获取、设置 操作是否已取消的值.
        /// </summary>
        public bool Cancel
        {
            get { return cancel; }
            set { cancel = value; }
        }
    }
}
