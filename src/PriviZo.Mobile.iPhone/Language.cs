/*
 * Answers whether a key exists in a static, process-wide string table, using the dictionary's own
 * key comparison.
 */
using System.Collections.Generic;
using Microsoft.Win32;
using PriviZo.Mobile.iPhone.Properties;

namespace PriviZo.Mobile.iPhone
{
    public class Language
    {
        #region Fields
        private static Dictionary<string, string> mcolLanguage;
        #endregion

        #region 属性and可索引操作

        public static bool Contains(string Key)
        {
            return mcolLanguage.ContainsKey(Key);
        }

        #endregion
    }
}
