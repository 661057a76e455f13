using System.Collections;

namespace SymbianDevice
{
    public partial class NameValueArray
    {
        public void Add(string label, string labelValue)
        {
            internalArray.Add(new NameValueItem(label, labelValue));
        }

        public IEnumerator GetEnumerator()
        {
            return internalArray.GetEnumerator();
        }
    }
}

namespace SymbianDevice.SMS
{
    public partial class ESMSEnumer
    {
        public IEnumerator GetEnumerator()
        {
            return lstESMS.GetEnumerator();
        }
    }

    public partial class ESMSFolderEnumer
    {
        public void Add(ESMSFolder folder)
        {
            lstFolder.Add(folder);
        }

        public IEnumerator GetEnumerator()
        {
            return lstFolder.GetEnumerator();
        }
    }
}

namespace SymbianDevice.Calendar
{
    public partial class ECalendarEnumer
    {
        public IEnumerator GetEnumerator()
        {
            return lstECalendar.GetEnumerator();
        }
    }
}

namespace SymbianDevice.CallLog
{
    public partial class ECallLogEnumer
    {
        public IEnumerator GetEnumerator()
        {
            return lstECallLog.GetEnumerator();
        }
    }
}
