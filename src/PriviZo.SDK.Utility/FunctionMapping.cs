using System.Collections.Generic;

namespace PriviZo.SDK.Utility
{
    /// <summary>
    /// The functions whose use is counted, by the name of their form.
    /// </summary>
    public static class FunctionMapping
    {
        public static readonly Dictionary<string, int> iPhonePCSuiteFunctionDic = new Dictionary<string, int>
        {
            { "AutoConnectForm", 1 },
            { "SelectConnectForm", 2 }
        };
    }
}
