/*
 * Declares a class that holds the XML path and folders used to order theme icons, and an event
 * that hands subscribers a MakeInOrderArgs carrying a Text string. All its string fields start
 * null. Dispose does nothing, so putting an instance in a using block releases nothing.
 */
using System;
using System.Drawing;
using PriviZo;

namespace PriviZo.Functions.Theme
{
    /// <summary>
    /// 用途： 将PC上位于指定目录的 Themed\Icon 目录中的图标文件按照其位于手机平台Location目录中的indes.xml的定义进行排序，
    ///       然后制作成一个便于同步的图标文件夹
    /// </summary>
    public class MakeIconsInOrder : IDisposable
    {
        /// <summary>
        /// Subscribers receive MakeInOrderArgs whose Text holds the progress message.
        /// </summary>
        public event EventHandler<MakeInOrderArgs> MakeProgress;
        string mPhoneLocationXml; 
        string mPhoneThemeFolder;
        string mTempFolder;
        /// <summary>
        /// 存放制作好的排好序的图标的文件夹；
        /// 存放当前意于传输到手机上的图标文件的文件夹，该文件夹中的图标文件可以直接传送到手机狡；
        /// iOS主题同步过程中生成的图标都会存放到此文件夹中；
        /// </summary>
        string mCacheIconsFolder;


        /// <summary>
        /// The icon folders on the PC side and on the phone side are kept as separate fields, and
        /// nothing here ties the two together.
        /// </summary>
        string pcIconFolder;
        string phoneIconFolder;

        public void Dispose() 
        {
        }
    }

    public class MakeInOrderArgs : EventArgs
    {
        
        string text;
        public string Text
        {
            get
            {
                return text;
            }
            set
            {
                text = value;
            }
        }
        public MakeInOrderArgs(string text)
        {
            this.text = text;
        }
        /// <summary>
        /// The parameterless constructor leaves Text null until a caller sets it.
        /// </summary>
        public MakeInOrderArgs()
        { 
        
        }
    }

}
