/*
 * Declares the fields of one calendar item as an abstract contract with no behaviour of its own:
 * text, nullable start, end and recurrence-end dates, recurrence settings and reminder settings.
 * EAppointment implements every property with a plain backing field.
 */
using System;

namespace SymbianDevice.Calendar
{
    // class object for Calendar item
    // contains properties/objects used in Outlook Calendar
    public abstract class ECalendar
    {
        public abstract int ItemID { get; set; }
        public abstract string Subject { get; set; }
        public abstract string Location { get; set; }
        /// <summary>
        /// The dates are nullable, so implementers may hold null here.
        /// </summary>
        public abstract DateTime? StartDate { get; set; }
        public abstract DateTime? EndDate { get; set; }
        public abstract string Body { get; set; }
        public abstract bool IsRecurring { get; set; }
        public abstract RecurrenceType RecurrenceType { get; set; }
        public abstract long RecurrenceInterval { get; set; }
        public abstract DateTime? RecurrenceEndDate { get; set; }
        public abstract DateTime? RecurrenceEndTime { get; set; }
        public abstract bool ReminderSet { get; set; }
        public abstract int ReminderOptions { get; set; }
        public abstract int ReminderMinutesBeforeStart { get; set; }
    }
}
