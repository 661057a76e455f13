/*
 * Gives the picture-show client short overloads that fill in fixed arguments and forward to fuller
 * overloads of the same partial class. The constructors store the IMSI and the platform, which
 * defaults to iPhone; the phone number starts empty and is set only through PhoneNumber. The
 * own-photo and album calls send that number, so set it before calling them.
 */
using System;
using System.Collections.Generic;
using System.Drawing;

namespace PriviZo.Functions.CallShow
{
    #region 九亿秀客户端接口类
    /// <summary>
    /// 九亿秀客户端接口类(与图秀兼容模式)
    /// </summary>
    public partial class Interface91Show
    {
        /// <summary>
        /// Plain wrappers over the backing fields; a value set here is what the forwarding calls
        /// below read next.
        /// </summary>
        public string PhoneNumber { get { return mPhoneNumber; } set { mPhoneNumber = value; } }
        public string IMSI { get { return mIMSI; } set { mIMSI = value; } }
        public CallShowPlatFrom PlatForm { get { return mPlatForm; } set { mPlatForm = value; } }

        /// <summary>
        /// Uses iPhone as the platform, the same value the field starts with.
        /// </summary>
        public Interface91Show(string imsi)
            : this(imsi, CallShowPlatFrom.iPhone)
        {

        }

        /// <summary>
        /// 手机号
        /// </summary>
        private string mPhoneNumber = string.Empty;
        /// <summary>
        /// 手机IMSI
        /// </summary>
        private string mIMSI = string.Empty;
        /// <summary>
        /// 所属平台
        /// </summary>
        private CallShowPlatFrom mPlatForm = CallShowPlatFrom.iPhone;

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="imsi"></param>
        /// <param name="platform"></param>
        public Interface91Show(string imsi, CallShowPlatFrom platform)
        {
            // The IMSI is stored as given, with no check for null or empty.
            mIMSI = imsi;
            mPlatForm = platform;
        }

        /// <summary>
        /// 下载图片组图片
        /// </summary>
        /// <param name="groupShowID">图片组ID</param>
        /// <returns></returns>
        public ServerReturnArgs DownloadSelfShowPhoto(string groupShowID)
        {
            // Fetching one's own group is fetching another user's with mPhoneNumber as the owner;
            // it is an empty string until PhoneNumber is set.
            return DownloadOtherShowPhoto(mPhoneNumber, groupShowID);
        }
        /// <summary>
        /// 上传新图片及相关信息
        /// </summary>
        /// <param name="groupShowName">个性名称</param>
        /// <param name="isOpenToContact">是否对通信录展示</param>
        /// <param name="groupPhoto">图片</param>
        public ServerReturnArgs UploadNewShowPhoto(string groupShowName, bool isOpenToContact, Image groupPhoto)
        {
            // A new upload goes through the modify path with "-1" in place of a group id.
            return UploadModifyShowPhoto("-1", groupShowName, isOpenToContact, groupPhoto);
        }
        /// <summary>
        /// 上传新心情
        /// </summary>
        /// <param name="commentMsg"></param>
        /// <returns></returns>
        public ServerReturnArgs UploadMood(String commentMsg)
        {
            // Same "-1" id as UploadNewShowPhoto, here with the mood text.
            return UploadMood("-1", commentMsg);
        }
        /// <summary>
        /// 下载图片组列表
        /// </summary>
        /// <param name="lastUpdate">上一次更新时间</param>
        /// <returns></returns>
        public ServerReturnArgs DownloadGroupShowList(DateTime lastUpdate)
        {
            return DownloadGroupShowList(lastUpdate, false);
        }
        /// <summary>
        /// 下载消息中心
        /// </summary>
        /// <returns></returns>
        public ServerReturnArgs DownloadNewMessage()
        {
            // 1 and 10 are fixed here, the same pair DownloadGroupShowAlbumPhotoComment passes;
            // callers can't change them through this overload.
            return DownloadNewMessage(1, 10, DateTime.MinValue);
        }
        /// <summary>
        /// 下载好友新心情
        /// </summary>
        /// <param name="lastUpdate">上一次更新时间</param>
        /// <returns></returns>
        public ServerReturnArgs DownloadFriendNewestMood(DateTime lastUpdate)
        {
            // As with DownloadGroupShowList, the flag passed on is fixed at false.
            return DownloadFriendNewestMood(lastUpdate, false);
        }
        /// <summary>
        /// 获取好友图片组滑动大图左右滑动(需要的)图片信息
        /// </summary>
        /// <param name="groupShowID">图片组ID</param>
        /// <returns></returns>
        public ServerReturnArgs DownloadGroupShowAlbum(string groupShowID)
        {
            // Note the argument order: the group id comes first, then the user's own number.
            return DownloadGroupShowAlbumInfo(groupShowID, mPhoneNumber);
        }
        /// <summary>
        /// 获取联系人图片组左右滑动大图中某张图片的评论列表
        /// </summary>
        /// <param name="phoneNumber">联系人电话号码</param>
        /// <param name="photoID">图片ID</param>
        /// <returns></returns>
        public ServerReturnArgs DownloadGroupShowAlbumPhotoComment(String phoneNumber, String photoID)
        {
            return DownloadGroupShowAlbumPhotoComment(phoneNumber, photoID, 1, 10);
        }
        /// <summary>
        /// 获取用户级别和满足级别最少距离
        /// </summary>
        public ServerReturnArgs DownloadUserGrade()
        {
            // An empty list, never null, is passed on.
            return DownloadUserGrade(new List<string>());
        }
    }
    #endregion
}
