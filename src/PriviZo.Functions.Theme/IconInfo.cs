/*
 * Holds one icon entry as three plain properties: its position in the Location folder's index
 * list, the identifier of the application it points to, and a display name. None of the setters
 * check their input, and the two strings start empty rather than null.
 */
namespace PriviZo.Functions.Theme
{
    /// <summary>
    /// 用于描述一个图标的信息；
    /// 所谓的图标一般是手机平台的主题中的菜单所指向的应用程序的图标信息；
    /// 主题包中含有这些应用程序的图标
    /// </summary>
    public class IconInfo
    {
        /// <summary>
        /// Starts at 0, which is also a valid first position, so an entry that was never given an
        /// index looks the same as the first one.
        /// </summary>
        int locationIndex;
        /// <summary>
        /// 此应用程序图标在手机平台时所位于的Location目录中的位置索引；
        /// 一般Location目录中含有一个index.xml文件，该文件中罗列
        /// 了该Location目录中应用程序的个数及其标识符
        /// <para>该属性清楚了指定的图标信息在该属性中罗列的顺序</para>
        /// </summary>
        public int LocationIndex
        {
            get 
            {
                return locationIndex;
            }
            set 
            {
                locationIndex = value;
            }
        }
        string identifier = "";
        /// <summary>
        /// 该图标所指向的应用程序的标识符；
        /// 即该应用程序在手机平台中所在的Location目录中的唯一标识符
        /// </summary>
        public string Identifier
        {
            get 
            {
                return identifier;
            }
            set 
            {
                identifier = value;
            }
        }

        string displayName="";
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
    }    
}
