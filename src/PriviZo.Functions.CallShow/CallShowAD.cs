using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Net.NetworkInformation;
namespace PriviZo.Functions.CallShow
{
    /// <summary>
    /// 保存图秀目录
    /// </summary>
    public class CallShowAD
    {
        /// <summary>
        /// 图秀目录
        /// </summary>
        public string ShowADVDir
        {
            // Every path here is a fixed absolute path on the phone and has no setter.
            get { return advdir; }
        }
        /// <summary>
        /// 图秀info.plist文件
        /// </summary>
        public string AInfo
        {
            get { return aInfo; }
        }
        /// <summary>
        /// 图秀TaskPlist
        /// </summary>
        public string ATaskOnPhone
        {
            get { return ataskpath; }
        }
        /// <summary>
        /// 图端随机显示的一张广告
        /// </summary>
        public string ShowADImage
        {
            get { return showImage; }
        }
        /// <summary>
        /// 图秀广告缓存
        /// </summary>
        public string ShowImageCaches
        {
            get { return showImageCaches; }
        }
        /// <summary>
        /// 九亿秀数据库
        /// </summary>
        public string CallShowDBOnPhone
        {
            // The database path is under /var/mobile, while the advert paths use
            // /private/var/mobile.
            get { return mstrCallDBOnPhone; }
        }
        /// <summary>
        /// 九亿秀配置文件
        /// </summary>
        public string CallShowInfoOnPhone
        {
            get { return callInfoOnPhone; }
        }
        /// <summary>
        /// 图秀目录
        /// </summary>
        private string advdir = @"/private/var/mobile/Library/91Show/Adv/";
        /// <summary>
        /// 图秀info.plist文件
        /// </summary>
        private string aInfo = @"/private/var/mobile/Library/91Show/Adv/aInfo.plist";//广告的Info文件路径
        /// <summary>
        /// 图秀适应文件
        /// </summary>
        private string ataskpath = @"/private/var/mobile/Library/91Show/Adv/aTask.plist";//广告的TASK文件路径
        /// <summary>
        /// 图端随机显示的一张广告
        /// </summary>
        private string showImage = @"/private/var/mobile/Library/91Show/Image";
        /// <summary>
        /// 图秀广告缓存
        /// </summary>
        private string showImageCaches = @"/private/var/mobile/Library/91Show/Adv/Caches";
        /// <summary>
        /// 九亿秀数据库
        /// </summary>
        private string mstrCallDBOnPhone = @"/var/mobile/Library/PriviZo/DAT/iCons.dat";
        /// <summary>
        /// 九亿秀配置文件
        /// </summary>
        private string callInfoOnPhone = @"/Applications/CallInfo.app/Info.plist";      
    }
}
