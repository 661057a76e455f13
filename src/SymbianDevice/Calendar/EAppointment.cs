/*
 * Stores one calendar appointment by backing every abstract property of ECalendar with a private
 * field of the same type. Each getter returns its field and each setter stores the value as given,
 * with no checks or conversion, so callers get back exactly what they set. The constructor fixes
 * the starting state: empty strings for text, null for all four dates, no recurrence and no
 * reminder.
 */
using System;

namespace SymbianDevice.Calendar
{
    public class EAppointment : ECalendar
    {
        #region private variables
        private int oItemID;
        private string oSubject;
        private string oLocation;
        /// <summary>
        /// Nullable, and left null by the constructor, so code reading StartDate or EndDate has to
        /// handle an appointment that has no time yet.
        /// </summary>
        private DateTime? oStartDate;
        private DateTime? oEndDate;
        private string oBody;
        private Boolean oIsRecurring;
        private RecurrenceType oRecurrenceType;
        private long oRecurrenceInterval;
        /// <summary>
        /// The recurrence end is kept as two nullable values, a date and a time, each set and read
        /// on its own; this class ties neither of them to IsRecurring.
        /// </summary>
        private DateTime? oRecurrenceEndDate;
        private DateTime? oRecurrenceEndTime;
        private Boolean oReminderSet;
        private int oReminderOptions;
        private int oReminderMinutesBeforeStart;
        #endregion
        #region "get/set accessor properties"
  

   
        public override int ItemID
        {
            get { return oItemID; }
            set { oItemID = value; }
        }
   
        public override  String Subject
        {
            get { return oSubject; }
            set { oSubject = value; }
        }
  
 
        public override  String Location
        {
            get { return oLocation; }
            set { oLocation = value; }
        }
 
  
        public override  DateTime? StartDate
        {
            get { return oStartDate; }
            set { oStartDate = value; }
        }
 
 
        public override  DateTime? EndDate
        {
            get { return oEndDate; }
            set { oEndDate = value; }
        }
 
 
        public override  String Body
        {
            get { return oBody; }
            set { oBody = value; }
        }
 
 
        public override  Boolean IsRecurring
        {
            get { return oIsRecurring; }
            set { oIsRecurring = value; }
        }
 
  
        public override RecurrenceType RecurrenceType
        {
            get { return oRecurrenceType; }
            set { oRecurrenceType = value; }
        }
 
 
        public override  long RecurrenceInterval
        {
            get { return oRecurrenceInterval; }
            set { oRecurrenceInterval = value; }
        }
 
  
        public override  DateTime? RecurrenceEndDate
        {
            get { return oRecurrenceEndDate; }
            set { oRecurrenceEndDate = value; }
        }
 
        public override  DateTime? RecurrenceEndTime
        {
            get { return oRecurrenceEndTime; }
            set { oRecurrenceEndTime = value; }
        }
 
 
        public override  Boolean ReminderSet
        {
            get { return oReminderSet; }
            set { oReminderSet = value; }
        }
 
 
        public override  int ReminderOptions
        {
            get { return oReminderOptions; }
            set { oReminderOptions = value; }
        }
 
 
        public override  int ReminderMinutesBeforeStart
        {
            get { return oReminderMinutesBeforeStart; }
            set { oReminderMinutesBeforeStart = value; }
        }
 
        #endregion
        /// <summary>
        /// A new appointment reads as a one-off with no reminder: IsRecurring false, RecurrenceType
        /// olRecursOnce, interval 0 and ReminderSet false, so these fields agree with each other
        /// until a caller changes one.
        /// </summary>
        public EAppointment()
        {
            oItemID = 0;
            oSubject = string.Empty;
            oLocation = string.Empty;
            oStartDate = null;
            oEndDate = null;
            oBody = string.Empty;
            oIsRecurring = false;
            oRecurrenceType = RecurrenceType.olRecursOnce;
            oRecurrenceInterval = 0;
            oRecurrenceEndDate = null;
            oRecurrenceEndTime = null;
            oReminderSet = false;
            oReminderOptions = 0;
            oReminderMinutesBeforeStart = 0;
        }
    }
}
