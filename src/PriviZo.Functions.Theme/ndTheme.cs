/*
 * Defines plain data types for the theme feature. ThemeItem describes one theme through its names,
 * its paths on the phone and on the PC, and a preview image. PreInstallAppsLocalizedNamesDicts
 * keeps three application-name dictionaries, labelled En, Zh and Tw, that are read through
 * getter-only properties. FunctionHelp has no members.
 */
using System.Collections.Generic;
using PriviZo;
using System.Web;
using System.Drawing;
using System.Windows.Forms;
namespace PriviZo.Functions.Theme
{
    /// <summary>
    /// Each property stores its value with no checks. Setting PreviewImagePCPath does not load
    /// PreviewImage, so the caller must keep the two in step.
    /// </summary>
    internal class ThemeItem
    {
        string displayName;

        public string DisplayName
        {
            get
            {
                return displayName;
            }
            set
            {
                displayName = value;
            }
        }

        string folderName;

        public string FolderName
        {
            get
            {
                return folderName;
            }
            set
            {
                folderName = value;
            }
        }
        /// <summary>
        /// PathOnPhone and PathOnPC are set on their own, and changing one leaves the other
        /// unchanged.
        /// </summary>
        string pathOnPhone;

        public string PathOnPhone
        {
            get
            {
                return pathOnPhone;
            }
            set
            {
                pathOnPhone = value;
            }
        }
        string pathOnPC;

        public string PathOnPC
        {
            get
            {
                return pathOnPC;
            }
            set
            {
                pathOnPC = value;
            }
        }
        string previewImagePCPath;

        public string PreviewImagePCPath
        {
            get
            {
                return previewImagePCPath;
            }
            set
            {
                previewImagePCPath = value;
            }
        }
        Image previewImage;

        public Image PreviewImage
        {
            get
            {
                return previewImage;
            }
            set
            {
                previewImage = value;
            }
        }
        /// <summary>
        /// Defaults to false, so a new ThemeItem counts as a theme in the system folder until this
        /// is set.
        /// </summary>
        bool isLocateInPandaHome;
        /// <summary>
        /// 是否位于91Homer的目录中；
        /// 如果此处的属性为false则表示该主题位于系统主题目录下(即用户自行添加的主题)；
        /// </summary>
        public bool IsLocateInPandaHome
        {
            get
            {
                return isLocateInPandaHome;
            }
            set
            {
                isLocateInPandaHome = value;
            }
        }
    }

    //存放Homer自带的主题应用程序名字在各语言环境下的本地化字符串，在从Homer主题升级为Panda主题时
    //将会把对应的单元格的名称改为相应的Homer中的名称 
    public partial class PreInstallAppsLocalizedNamesDicts
    {
        private Dictionary<string, string> enApplicationNamesDict;
        private Dictionary<string, string> zhApplicationNamesDict;
        private Dictionary<string, string> twApplicationNamesDict;

        /// <summary>
        /// Calls InitDicts in the constructor, so the dictionaries are assigned before any getter
        /// can be read.
        /// </summary>
        public PreInstallAppsLocalizedNamesDicts()
        {
            InitDicts();
        }

        /// <summary>
        /// The getters have no setters, but they return the stored dictionary objects themselves.
        /// Entries a caller adds or removes are therefore seen by every other holder of this
        /// instance.
        /// </summary>
        public Dictionary<string, string> EnApplicationNamesDict
        {
            get { return enApplicationNamesDict; }
        }
        public Dictionary<string, string> ZhApplicationNamesDict
        {
            get { return zhApplicationNamesDict; }
        }
        public Dictionary<string, string> TwApplicationNamesDict
        {
            get { return twApplicationNamesDict; }
        }
    }

    // 目前仅用来显示手机主题说明文档
    public class FunctionHelp
    {
    }
}
