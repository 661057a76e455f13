/*
 * Manages a local cache file of IMEI information. The constructor derives a folder and file name
 * from the base path and IMEI, loads the file through Common.Deserialize when it exists, and
 * deletes the file if that load yields null, leaving no cached object. ImeiInfo is the
 * serializable record stored there, filled from a hashtable of numbered fields.
 */
using System;
using System.IO;
using AndoridSyncGuide.Properties;
namespace AndoridSyncGuide
{
    /// <summary>
    /// IMEI缓存管理类 用于：获取或下载IMEI信息，以及在本地以加密方式缓存，以提高下次访问的速度。
    /// </summary>
    public class ImeiManage
    {
        //定义委托
        public delegate void ImeiGetFinishedHandler(object sender, CallBackArgs e);
        public event ImeiGetFinishedHandler getFinish;
        private string imeiNo;
        private string serverUrl;
        private string folder;
        private string fileName;
        private ImeiInfo objImeiInfo;

        public ImeiManage(string path, string imeiNo, string serverUrl)//实例化对象
        {
            // Trailing backslashes are dropped so the formatted paths below do not get a doubled
            // separator; a null path or imeiNo throws here or at Length.
            path = path.TrimEnd('\\');
            string fileNameTmp = string.Empty;
            // Only an IMEI longer than six characters gives its first six as the file name;
            // exactly six or fewer falls back to 000000.
            if (imeiNo.Length > 6) //构造文件名
            {
                fileNameTmp = imeiNo.Substring(0, 6);
            }
            else
            {
                fileNameTmp = "000000";
            }

            // For example path D:\data\ and IMEI 12345678 give folder D:\data\12345678 and file
            // D:\data\12345678\123456.
            folder = string.Format(@"{0}\{1}", path, imeiNo);
            fileName = string.Format(@"{0}\{1}", folder, fileNameTmp);
            this.imeiNo = imeiNo;
            this.serverUrl = serverUrl;

            if (File.Exists(fileName)) //如果本地的IMEI库文件存在，则获取本地文件
            {
                objImeiInfo = Common.Deserialize<ImeiInfo>(fileName);
            }
            else
            {
                objImeiInfo = null;
            }
            if (objImeiInfo == null)
            {
                // Reached only when no object was loaded, and deleting happens only for a file
                // that exists, so an unreadable cache does not stay on disk; a failed delete is
                // ignored and construction still finishes.
                if (File.Exists(fileName))
                {
                    //如果文件存在则删除
                    if (File.Exists(fileName))
                    {
                        try
                        {
                            File.Delete(fileName);
                        }
                        catch (Exception)
                        {
                        }
                    }
                }
            }
        }
    }
    [Serializable] //该对象要被序列化，需加该行，并保证对象内部的字段都是可序列化的（使用可序列化的数据类型)
    public class ImeiInfo
    {
        private string _ImeiNo;
        private string _PhoneMaker;
        private string _PhoneType;
        private string _MakerCountry;
        private int _ScreenWidth;
        private int _ScreenHeight;
        private int _ScreenStartX;
        private int _ScreenStartY;
        private byte[] _ImgData;

        /// <summary>
        /// Keys are converted to integers and mapped 1 maker, 2 type, 3 width, 4 height, 5 start X,
        /// 6 start Y, 7 country; other keys are ignored and missing ones leave null or 0.
        /// </summary>
        public ImeiInfo(string imeiNo, System.Collections.Hashtable htbImeiBaseInfo, byte[] imgData)
        {
            _ImeiNo = imeiNo;
            int type;
            foreach (object key in htbImeiBaseInfo.Keys)
            {
                type = Convert.ToInt32(key);
                if (type == 1)
                {
                    _PhoneMaker = htbImeiBaseInfo[type].ToString();
                }
                else if (type == 2)
                {
                    _PhoneType = htbImeiBaseInfo[type].ToString();
                }
                else if (type == 3)
                {
                    _ScreenWidth = Convert.ToInt32(htbImeiBaseInfo[type]);
                }
                else if (type == 4)
                {
                    _ScreenHeight = Convert.ToInt32(htbImeiBaseInfo[type]);
                }
                else if (type == 5)
                {
                    _ScreenStartX = Convert.ToInt32(htbImeiBaseInfo[type]);
                }
                else if (type == 6)
                {
                    _ScreenStartY = Convert.ToInt32(htbImeiBaseInfo[type]);
                }
                else if (type == 7)
                {
                    _MakerCountry = htbImeiBaseInfo[type].ToString();
                }
            }
            // The array reference is kept, not copied, so later changes by the caller show through
            // ImgData.
            _ImgData = imgData;
        }

        public string ImeiNo { get { return _ImeiNo; } }
        public string PhoneMaker { get { return _PhoneMaker; } }
        public string PhoneType { get { return _PhoneType; } }
        public string MakerCountry { get { return _MakerCountry; } }
        public int ScreenWidth { get { return _ScreenWidth; } }
        public int ScreenHeight { get { return _ScreenHeight; } }
        public int ScreenStartX { get { return _ScreenStartX; } }
        public int ScreenStartY { get { return _ScreenStartY; } }
        public byte[] ImgData { get { return _ImgData; } }
    }
}
