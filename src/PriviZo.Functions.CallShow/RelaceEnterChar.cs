using System.Runtime.CompilerServices;

namespace PriviZo.Functions.CallShow
{
    //替换掉特殊得回车
    public class RelaceEnterChar
    {
        /// <summary>
        /// The texts' carriage returns ("\r\n" and a lone "\r") become plain line feeds; null stays null.
        /// </summary>
        public static string ReplaceChar(string text)
        {
            return text == null ? null : text.Replace("\r\n", "\n").Replace('\r', '\n');
        }
    }
}
