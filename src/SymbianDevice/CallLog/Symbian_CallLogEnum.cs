/*
 * Two call-log classifications with matching values 0–4, so an int cast converts one to the other,
 * e.g. CallIn (3) becomes CALLLOGTYPE_IN_ACCEPT.
 */
namespace SymbianDevice.CallLog
{
  public  enum CallType
    {
        All=0,
        CallOut=1,
        CallOutFail=2,
        CallIn=3,
        CallInFail=4,
    }
}

namespace SymbianDevice
{
  public  enum CALLLOGTYPE
    {
        CALLLOGTYPE_ALL=0,
        CALLLOGTYPE_OUT_ACCEPT=1,
        CALLLOGTYPE_OUT_MISSED=2,
        CALLLOGTYPE_IN_ACCEPT=3,
        CALLLOGTYPE_IN_MISSED=4,
    }
}
