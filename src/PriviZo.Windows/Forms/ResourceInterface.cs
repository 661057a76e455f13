using System.Collections.Generic;
using System.IO;
using System.Text;

namespace PriviZo.Windows.Forms
{
    /// <summary>
    /// The resources the host hands to every function module: the language of the program.
    /// </summary>
    public class ResourceInterface
    {
        public ResourceInterface(string langFile)
        {
            Language = new ndLanguage(langFile);
        }

        public ndLanguage Language { get; private set; }
    }

    /// <summary>
    /// The texts of one language file: UTF-8, one key=value a line.
    /// </summary>
    public class ndLanguage
    {
        private readonly Dictionary<string, string> m_strings = new Dictionary<string, string>();

        public ndLanguage(string langFile)
        {
            CurrentLanguage = new ndLanguageInfo(langFile);
            if (File.Exists(langFile))
            {
                foreach (string line in File.ReadAllLines(langFile, Encoding.UTF8))
                {
                    int eq = line.IndexOf('=');
                    if (eq > 0 && !line.StartsWith("#"))
                    {
                        m_strings[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim().Replace("\\n", "\n");
                    }
                }
            }
        }

        public ndLanguageInfo CurrentLanguage { get; private set; }

        /// <summary>
        /// The text of a key; a key the file lacks is shown as itself.
        /// </summary>
        public string GetString(string key)
        {
            string value;
            return m_strings.TryGetValue(key, out value) ? value : key;
        }
    }

    public class ndLanguageInfo
    {
        public ndLanguageInfo(string langFile)
        {
            LangFile = langFile;
        }

        public string LangFile { get; private set; }
    }
}
