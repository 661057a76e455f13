using ndTools;
using System;
using System.Data.SQLite;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;

namespace PriviZo.Functions.CallShow
{
    /// <summary>
    /// 操作手机上的数据库
    /// </summary>
    public partial class CallShowDB : IDisposable
    {
        #region 解密相关

        /// <summary>
        /// 数据库加密（加入随机数）
        /// </summary>
        /// <param name="strInput"></param>
        /// <param name="strOutput"></param>
        /// <param name="isNeedRandom"></param>
        /// <returns></returns>
        [DllImport("InfoEncript.dll")]
        public static extern int InfoEncrypt(String strInput, StringBuilder strOutput,bool isNeedRandom);
        /// <summary>
        /// 解密数据库函数
        /// </summary>
        /// <param name="strInput"></param>
        /// <param name="strOutput"></param>
        /// <returns></returns>
        [DllImport("InfoEncript.dll")]
        public static extern int InfoDecrypt(String strInput, StringBuilder strOutput);

        #endregion 解密相关
        /// <summary>
        /// 数据库连接对象
        /// </summary>
        private SQLiteConnection mCallShowConn;
        /// <summary>
        /// 临时show.db
        /// </summary>
        private string mstrCallTempDB;
        /// <summary>
        /// 手机上的数据库路径
        /// </summary>
        private string mstrCallDBOnPhone;
        /// <summary>
        /// Info.plist文件的路径
        /// </summary>
        private string mstrCallShowOnPhone;
        /// <summary>
        /// show.db支持读取的版本
        /// </summary>
        private string mSupportedDBVerson;

        #region 单例实现逻辑
        /// <summary>
        /// 单例对象
        /// </summary>
        private static CallShowDB instance = null;//注意这是保持内存中唯一的关键

        /// <summary>
        /// Shared lock object for the single-instance logic; any code that creates or clears the
        /// instance should take this lock.
        /// </summary>
        private static readonly object locker = new object();            //lock对象
        #endregion
        /// <summary>
        ///图片最后一个更新时间 
        /// </summary>
        /// <param name="user"></param>
        /// <returns></returns>
        public DateTime GetImageLastUpdateTime(TUser user)
        {
            // The four getters differ only by the column they read from the user record, such as
            // "downloadtm" here; renaming a column breaks only its own getter.
            return GetLastUpdateTimeFromUser(user, "downloadtm");
        }
        /// <summary>
        /// 行为秀最后一次刷新时间
        /// </summary>
        /// <param name="user"></param>
        /// <returns></returns>
        public DateTime GetFeelingLastUpdateTime(TUser user)
        {
            return GetLastUpdateTimeFromUser(user, "feelingtm");
        }
        /// <summary>
        /// 获取消息中心最后更新时间
        /// </summary>
        /// <param name="user"></param>
        /// <returns></returns>
        public DateTime GetMessageLastUpdateTime(TUser user)
        {
            return GetLastUpdateTimeFromUser(user, "downloadmsgtm");
        }
        /// <summary>
        /// 获取手机本地保存的修改后的图片组资料
        /// </summary>
        /// <param name="user"></param>
        /// <returns></returns>
        public DateTime GetSelfLastUpdateTime(TUser user)
        {
            return GetLastUpdateTimeFromUser(user, "updateselftm");
        }
        /// <summary>
        /// 通过图片组ID更新其他字段
        /// </summary>
        /// <param name="image"></param>
        public bool UpdateImageInfo(TImage image)
        {
            // false picks the default mode of the two-argument update.
            return UpdateImageInfo(image, false);
        }
        /// <summary>
        /// 删除行为秀上面所有的设置
        /// </summary>
        /// <param name="strTelNo"></param>
        public bool DeleteFeeling(string strTelNo)
        {
            // -1 stands for every image, so all feeling settings for the number are removed.
            return DeleteFeeling(strTelNo, -1);
        }
        /// <summary>
        /// 根据电话号码和图片组ID删除所有的消息
        /// </summary>
        /// <param name="strTelNo"></param>
        public bool DeleteMessageByTelNo(string strTelNo)
        {
            // -1 for the image ID clears messages for every image of that number.
            return DeleteMessageByTelNoAndImageId(strTelNo, -1);
        }
        /// <summary>
        /// 删除行为秀设置
        /// </summary>
        /// <param name="telNo"></param>
        public bool DeleteFeelingLog(string telNo)
        {
            // Same -1 meaning as above: all images for the number.
            return DeleteFeelingLog(telNo, -1);
        }
    }

}
