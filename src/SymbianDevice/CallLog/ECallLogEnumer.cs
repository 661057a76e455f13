/*
 * Keeps ECallLog records in insertion order, exposed through Count and a zero-based indexer that
 * throws for an index outside 0..Count-1.
 */
using System.Collections.Generic;
using System.Collections;
using System.Windows.Forms;

namespace SymbianDevice.CallLog
{
    public partial class ECallLogEnumer : IEnumerable
    {
        List<ECallLog> lstECallLog = new List<ECallLog>();

        static ECallLogEnumer()
        {
            PriviZo.Startup();
        }

        public int Count
        {
            get
            {
                return lstECallLog.Count;
            }
        }

        public ECallLog this[int key]
        {
            get
            {
                return this.lstECallLog[key];
            }
        }

        public void Add(ECallLog callLog)
        {
            lstECallLog.Add(callLog);
        }
    }
}
