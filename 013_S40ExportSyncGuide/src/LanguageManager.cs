using System.Collections.Generic;

namespace S40ExportSyncGuide
{
    public partial class LanguageManager
    {
        private static LanguageManager langManager = null;
        private Dictionary<string,string> langDic = new Dictionary<string,string>();
   
        /// <summary>
        /// Builds the instance from a language file; the parameterless constructor below leaves the
        /// dictionary empty.
        /// </summary>
        private LanguageManager(string langFile)
		{
            InitLangDic(langFile); 
		}
        private LanguageManager()
		{
		}
    }
}
