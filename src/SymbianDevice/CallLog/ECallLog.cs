/*
 * Holds one call-log record. ID, ContactName, PhoneType and Location can only be set from outside.
 * CallTime, CallType, Duration and PhoneNumber can also be read back.
 */
using System;

namespace SymbianDevice.CallLog
{
   public  class ECallLog
    {
       private int oID;

       public int ID
       {
           set { oID = value; }
       }

       /// <summary>
       /// The call time is stored as the string it was given and is never parsed here.
       /// </summary>
       private String oCallTime;

       public String CallTime
       {
           get { return oCallTime; }
           set { oCallTime = value; }
       }

       private String oContactName;

       public String ContactName
       {
           set { oContactName = value; }
       }

       private CallType oCallType;

       public CallType CallType
       {
           get { return oCallType; }
           set { oCallType = value; }
       }

       private int oDuration;

       /// <summary>
       /// Duration is stored as given, with no range check, so zero or negative values are kept.
       /// </summary>
       public int Duration
       {
           get { return oDuration; }
           set { oDuration = value; }
       }

       private String oPhoneNumber;

       public String PhoneNumber
       {
           get { return oPhoneNumber; }
           set { oPhoneNumber = value; }
       }

       private String oPhoneType;

       public String PhoneType
       {
           set { oPhoneType = value; }
       }

       private String oLocation;

       public String Location
       {
           set { oLocation = value; }
       }

       /// <summary>
       /// PriviZo.Startup() runs once, before first use of the class.
       /// </summary>
       static ECallLog()
       {
           // Runs before the first instance or static access.
           PriviZo.Startup();
       }
    }
}
