/*
 * Keeps ECalendar items in insertion order behind a count and a zero-based indexer. Export fills
 * one with decoded appointments and then walks it by index.
 */
using System.Collections.Generic;
using System.Collections;
using System.Windows.Forms;

namespace SymbianDevice.Calendar
{
    public partial class ECalendarEnumer : IEnumerable
    {
        List<ECalendar> lstECalendar = new List<ECalendar>();

        static ECalendarEnumer()
        {
            PriviZo.Startup();
        }

        public int Count
        {
            get
            {
                return lstECalendar.Count;
            }
        }

        public ECalendar this[int key]
        {
            get
            {
                // An index outside 0..Count-1 makes the List throw ArgumentOutOfRangeException.
                return this.lstECalendar[key];
            }
        }

        public void Add(ECalendar calendar)
        {
            lstECalendar.Add(calendar);
        }
    }
}
