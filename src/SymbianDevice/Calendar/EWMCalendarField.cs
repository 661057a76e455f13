/*
 * Field codes for calendar entries and recurrence kinds. The field codes run without gaps from
 * CalendarOID (0) to CalendarRecurrenceIsRecurring (0x1E = 30).
 */
namespace SymbianDevice.Calendar
{
   public enum EWMCalendarField
    {
        CalendarOID = 0,
        CalendarCategories = 0x00000001,
        CalendarSubject = 0x00000002,
        CalendarStart = 0x00000003,
        CalendarLocation = 0x00000004,
        CalendarDuration = 0x00000005,
        CalendarEnd = 0x00000006,
        CalendarAllDayEvent = 0x00000007,
        CalendarBusyStatus = 0x00000008,
        CalendarSensitivity = 0x00000009,
        CalendarBody = 0x0000000A,
        CalendarRecipients = 0x0000000B,
        CalendarMeetingStatus = 0x0000000C,
        CalendarReminderSet = 0x0000000D,
        CalendarReminderSoundFile = 0x0000000E,
        CalendarReminderMinutesBeforeStart = 0x0000000F,
        CalendarReminderOptions = 0x00000010,
        CalendarRecurrenceType = 0x00000011,
        CalendarRecurrenceStartDate = 0x00000012,
        CalendarRecurrenceStartTime = 0x00000013,
        CalendarRecurrenceEndTime = 0x00000014,
        CalendarRecurrenceEndDate = 0x00000015,
        CalendarRecurrenceNoEndDate = 0x00000016,
        CalendarRecurrenceOccurrences = 0x00000017,
        CalendarRecurrenceInterval = 0x00000018,
        CalendarRecurrenceDayOfWeekMask = 0x00000019,
        CalendarRecurrenceDayOfMonth = 0x0000001A,
        CalendarRecurrenceInstance = 0x0000001B,
        CalendarRecurrenceDuration = 0x0000001C,
        CalendarRecurrenceMonthOfYear = 0x0000001D,
        CalendarRecurrenceIsRecurring = 0x0000001E,
        /// <summary>
        /// CalendarNone is 65537 (0x10001), far above the last field code, 30, so a test such as
        /// value &lt;= CalendarRecurrenceIsRecurring leaves it out.
        /// </summary>
        CalendarNone = 65537
    }
    public enum RecurrenceType
    {
        /// <summary>
        /// olRecursOnce is -1 and no member has value 4, so (RecurrenceType)4 is an unnamed value
        /// whose ToString() is "4". olRecursCustom sits apart at 128.
        /// </summary>
        olRecursOnce=-1,
        olRecursDaily=0,
        olRecursWeekly=1,
        olRecursMonthly=2,
        olRecursMonthNth=3,

        olRecursYearly=5,
        olRecursYearNth=6,
        olRecursCustom=128
    }
}
