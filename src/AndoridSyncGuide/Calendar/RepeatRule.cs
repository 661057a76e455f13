/*
 * Models an event's repeat rule: RepeatRlue stores frequency, week start, until text, end time,
 * interval, count and by-day values through write-only properties, and Days holds the weekday
 * choice and turns it into a comma list of two-letter codes. RepeatRlue is copied through Clone,
 * Days by value as a struct.
 */
using System;
using System.Collections.Generic;
using Days_En = System.DayOfWeek;

namespace AndoridSyncGuide.Calendar
{
    [Serializable]
    public class RepeatRlue : ICloneable
    {
        string frem;
        string wkst;
        string until;
        DateTime repeatEnd;
        int interval;
        Days byDays;
        int byMonthday;
        string strByDay;
        int count;

        public int Count
        {
            set { count = value; }
        }

        public string Frequency
        {
            set { frem = value; }
        }

        public string WeekStart
        {
            set { wkst = value; }
        }

        public string Until
        {
            set { until = value; }
        }

        public DateTime RepeatEnd
        {
            set { repeatEnd = value; }
        }

        public int Interval
        {
            set { interval = value; }
        }

        public Days ByDays
        {
            set { byDays = value; }
        }

        public string StrByDay
        {
            set { strByDay = value; }
        }

        public int ByMonthday
        {
            set { byMonthday = value; }
        }

        public object Clone()
        {
            // A shallow copy is a full one here, since every field is a string or a value type,
            // the Days struct included.
            return MemberwiseClone();
        }

    }

    public struct Days
    {
        public bool Sunday;
        public bool Monday;
        public bool Tuesday;
        public bool Wednesday;
        public bool Thursday;
        public bool Friday;
        public bool Saturday;
        public bool MonthlyByDay;

        public bool IsNullOfDays
        {
            get
            {
                // True when none of the seven weekdays is set; MonthlyByDay does not count, and
                // ByDays ignores it too.
                return !(Sunday | Monday | Tuesday | Wednesday | Thursday | Friday | Saturday);
            }
        }

        public string ByDays
        {
            get
            {
                // Codes come from the English DayOfWeek names cut to two letters, in
                // Sunday-to-Saturday order: Monday and Friday give "MO,FR", no day gives an empty
                // string.
                List<string> list = new List<string>();
                if (Sunday)
                    list.Add(Days_En.Sunday.ToString().Substring(0, 2).ToUpper());

                if (Monday)
                    list.Add(Days_En.Monday.ToString().Substring(0, 2).ToUpper());

                if (Tuesday)
                    list.Add(Days_En.Tuesday.ToString().Substring(0, 2).ToUpper());

                if (Wednesday)
                    list.Add(Days_En.Wednesday.ToString().Substring(0, 2).ToUpper());

                if (Thursday)
                    list.Add(Days_En.Thursday.ToString().Substring(0, 2).ToUpper());

                if (Friday)
                    list.Add(Days_En.Friday.ToString().Substring(0, 2).ToUpper());
                if (Saturday)
                    list.Add(Days_En.Saturday.ToString().Substring(0, 2).ToUpper());


                return string.Join(",", list.ToArray());
            }
        }
    }

    public class ReapetWays
    {
    }
}
