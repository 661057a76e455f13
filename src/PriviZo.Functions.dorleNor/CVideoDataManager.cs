using System.Collections.Generic;
using PriviZo;
using System.Windows.Forms;
using PriviZo.Functions;
using System.Drawing;

namespace PriviZo.Functions.dorleNor
{
    #region 用户
    /// <summary>
    /// 允许的视频专辑来源用户
    /// </summary>
    public enum VideoFrom
    {
        /// <summary>
        /// Values start at 1, so a default of 0 matches no source; keep the numbers fixed if they
        /// are ever stored.
        /// </summary>
        Web91 = 1,
        WebOut = 2,
        LocalPc = 3
    }

    /// <summary>
    /// 视频播放质量
    /// </summary>
    public enum VideoQuality
    {
        /// <summary>
        /// Normal is 0, so an unset quality falls back to Normal.
        /// </summary>
        Normal = 0,
        High = 1
    }
    #endregion

    #region 视频使用部分
    /// <summary>
    /// 此枚举用于指示：视频是在哪一功能模块使用
    /// 对视频内容有特殊约束的情况下，使用此属性
    /// </summary>
    public enum VideoPart
    {
        /// <summary>
        /// None is -1 so that 0 stays Home; code checking for "no module" must test against None,
        /// not 0.
        /// </summary>
        None = -1,
        Home = 0,
        TV = 1,
        Movie = 2,
        ZongYi = 3,
        DongMan = 4,
        Search = 5,
        Music = 6
    }

    /// <summary>
    /// 此枚举用于每一个视频屏幕的类型定义
    /// 影响按钮区的显示义项
    /// </summary>
    public enum ViewType
    {
        /// <summary>
        /// Values are implicit, from 0 upward; inserting a member shifts every later value.
        /// </summary>
        VideoStation,//视频台
        HomeVideo,//我的视频
        TV,
        Movie,
        ZY,
        TM,
        Music,
        ViewPhoneLocal,//iPhone的视频
        ViewPhoneOrder,//我的最爱
        Downloading,
        Download,   //已下载的视频
        History //历史访问的专辑
    }
    #endregion

    #region 视频数据管理接口
    /// <summary>
    /// 视频管理接口
    /// </summary>
    public interface IVideoDataManager
    {
        #region PC端视频数据属性路径
        /// <summary>
        /// PC端视频属性文件路径
        /// </summary>
        string ConfigFilePcPath { get; }

        /// <summary>
        /// 文件保存目录（PC端虚拟路径）
        /// Emula：C:\\Documents and Settings\\Administrator\\Application Data\\Pp助手\\AppData\\com.wali.money\\Documents\\Video"
        /// PXL：C:\\Documents and Settings\\Administrator\\Application Data\\91PC\\AppData\\com.91.sj.iphone.91Player\\Documents\\Video
        /// </summary>
        string VideoPcPathOld { get; }

        /// <summary>
        /// 视频文件保存目录（PC端虚拟路径）
        /// Emula：C:\\Documents and Settings\\Administrator\\Application Data\\Pp助手\\AppData\\com.wali.money\\Documents\\Video"
        /// PXL：C:\\Documents and Settings\\Administrator\\Application Data\\91PC\\AppData\\com.91.sj.iphone.91Player\\Documents\\Video
        /// </summary>
        string VideoPcPathNew { get; }

        /// <summary>
        /// 手机端物理路径
        /// </summary>
        string VideoiPathRoot { get; }

        /// <summary>
        /// 手机端物理路径
        /// 当前预约下载路径地址 一般保存的文件是:*.plist
        /// </summary>
        string VideoiPathBooking { get; }

        /// <summary>
        /// 手机端物理路径
        /// 最近非约定下载路径地址，一般保存的文件是：*.mp4 或 *.mov
        /// </summary>
        string VideoiPathNoBooking { get; }

        /// <summary>
        /// 视频专辑封面图片目录
        /// </summary>
        string VideoCoverPcPath { get; }
        /// <summary>
        ///支持的视频格式
        /// </summary>
        string SupportTypes { get; }

        /// <summary>
        /// 程序本地缓存的视频专辑列表，主关键字
        /// </summary>
        Dictionary<string, CVideoSpecial> LstVideoSpecial { get; }
        #endregion

        #region 不属于任何专辑的其它视频，存在此专辑中
        /// <summary>
        /// Holds videos that belong to no album; its count is kept apart in
        /// VideoNumOfSpecilNoCover, so the two must be updated together.
        /// </summary>
        CVideoSpecial SpecialNoCover { get; }

        /// <summary>
        /// 获取其它视频的数量，不属于任何专辑的其它视频
        /// </summary>
        int VideoNumOfSpecilNoCover { get; set; }

        #endregion

        /// <summary>
        /// 此接口获取pxl手机端信任应用程序ID
        /// </summary>
        string Identifier91PlayerAppWeb { get; }

        /// <summary>
        /// 视频升级的配置信息 和 升级的版本信息
        /// </summary>
        UpdateSetting ObjUpdateSetting { get; }

        /// <summary>
        /// 获取视频专辑数据列表
        /// </summary>
        void GetVideoSpecialList();

        /// <summary>
        /// 获取没有指定专辑的视频的数量。这部分视频数据不显示在“视频台”模块。
        /// </summary>
        void GetVideoNumOfSpecialNoCover(string iPath);

        /// <summary>
        /// 从PC端配置文件中，判断并获取视频专辑属性集合
        /// 从专辑集合中取得视频集合
        /// </summary>
        List<CVideoInfo> GetVideoInfoListOfFolder(string iPath);

        /// <summary>
        /// 根据视频专辑名称，获取封面图像对象
        /// </summary>
        Image GetCoverPhoto(string specialName);

        /// <summary>
        /// 清空缓存数据
        /// </summary>
        void ClearDataCache();

        #region 下载视频文件属性并解析、下载某个视频文件
        /// <summary>
        /// 根据url下载视频文件属性 *.plist
        /// </summary>
        string DownloadVideoFileInfo(string url);

        /// <summary>
        /// 解析下载的视频文件属性，获取视频对象
        /// </summary>
        List<CVideoInfo> ParseVideoFileInfo(string tmpFilePath);
        #endregion

        /// <summary>
        /// 获取手机端该文件的物理路径
        /// </summary>
        string GetLocalPath(string path);

        /// <summary>
        /// 文件或目录是否存在
        /// </summary>
        bool Exists(string iPath);

        /// <summary>
        /// 获取目录或文件的大小
        /// </summary>
        void GetSize(string path, bool isiPhone, ref long Size);

        /// <summary>
        /// 根据手机端 绝对路径名称，获取 PC端绝对路径名称
        /// </summary>
        string GetiPathByPcPath(string pcPath);

        /// <summary>
        /// 删除专辑目录
        /// </summary>
        void DeleteSpecial(CVideoSpecial special);

        /// <summary>
        /// 删除视频，及删除专辑对于该视频的引用
        /// 如果该视频属于最后一个专辑，则删除掉视频
        /// 如果没有指定专辑，则删除视频
        /// </summary>
        void DeleteVideo(CVideoInfo video, CVideoSpecial specialBelongTo);

        /// <summary>
        /// 重命名视频等等文件或目录
        /// </summary>
        bool Rename(string oldPath, string newPath);

        /// <summary>
        /// 判断PC是否已安装PC应用
        /// 通过判断iPhone上是否安装了91播放器App
        /// </summary>
        /// <returns>true:已安装,false:没安装</returns>
        bool Is91PlayerAppInstalled();

        /// <summary>
        /// 保存视频升级配置信息
        /// </summary>
        void SaveUpdateSetting();
    }
    #endregion

    #region Web视频配置管理接口

    /// <summary>
    /// 允许管理支持的视频专辑接口
    /// </summary>
    public interface IVideoConfig
    {
        /// <summary>
        /// 设置视频的在解析前的参数
        /// </summary>
        void SetConfigParameter(VideoPart webPart, string searchText);

        /// <summary>
        /// 视频来源名称
        /// </summary>
        string Name { get; }

        /// <summary>
        /// 视频来源的基础Url地址，拼接专辑Url 使用
        /// </summary>
        string Url { get; }

        /// <summary>
        /// 专辑解析器的型号
        /// </summary>
        string ParserStr { get; }

        /// <summary>
        /// web页面的编码是Unicode
        /// </summary>
        bool IsUnicode { get; }

        /// <summary>
        /// img 元素的关键字
        /// </summary>
        string ImgKeyWord { get; }

        /// <summary>
        /// img 元素 特殊关键字
        /// </summary>
        string ImgKeyWord2 { get; }

        /// <summary>
        /// title 元素关键字
        /// </summary>
        string TitleKeyWord { get; }

        /// <summary>
        /// a href元素的关键字，视频连接
        /// </summary>
        string VideoKeyWord { get; }

        /// <summary>
        /// 此视频来源的专辑可能出现的访问页面
        /// 访问区域
        /// </summary>
        SupportVideoWeb SupportWeb { get; }
    }

    /// <summary>
    /// 支持的视频专辑
    /// </summary>
    public enum SupportVideoWeb
    {
        /// <summary>
        /// Numbered from 0, so a default value means YouKu, not "no source".
        /// </summary>
        YouKu = 0,
        TuDou = 1,
        Ku6 = 2,
        WoLe = 3,
        Joy = 4
    }
    #endregion

    #region 下载的视频
    /// <summary>
    /// 接口
    /// </summary>
    public interface IVideoTask
    {
        CVideoInfo Video { get; }
        long Speed { get; }
    }

    /// <summary>
    /// 下载时task的状态
    /// </summary>
    public enum WebVideoItemStatus
    {
        /// <summary>
        /// Values are implicit and follow the pipeline order download, transcode, upload; inserting
        /// a member shifts every later value.
        /// </summary>
        WaitDownload,   //等待下载
        Downloading, //正在下载
        WaitTransform,  //等待转码
        Transforming, //正在转码
        WaitUpload, //	等待上传
        Uploading,      //正在上传
        /// <summary>
        /// Uploaded is the only success end state; the stop and failure states after it follow the
        /// same download, transcode, upload order.
        /// </summary>
        Uploaded,       //完成下载
        DownloadStop,   //下载停止
        DownFailure,    //下载失败
        TransformStop, //转码停止
        TransformFailure,//转码失败
        UploadFailure,//上传失败
        UploadStop//上传停止
    }
    #endregion
}
