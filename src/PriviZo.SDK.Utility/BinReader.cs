/*
 * Keeps one shared instance whose dictionary maps a function number to the number of AddpCount
 * calls made with it.
 */
using System.Collections.Generic;

namespace PriviZo.SDK.Utility
{
    /// <summary>
    /// Counts how often each function is opened while the program runs.
    /// </summary>
    public class BinReader
    {
        private static readonly BinReader instance = new BinReader();
        private readonly Dictionary<int, int> m_counts = new Dictionary<int, int>();

        public static BinReader GetInstance()
        {
            return instance;
        }

        public void AddpCount(int function)
        {
            // The lock keeps increments from being lost when several threads call at once. A
            // number not seen before starts from 0, because TryGetValue leaves count at 0.
            lock (m_counts)
            {
                int count;
                m_counts.TryGetValue(function, out count);
                m_counts[function] = count + 1;
            }
        }
    }
}
