/*
 * Work-day template of start and end times and the day groups it covers, with a check for
 * incomplete templates.
 */
using System;

namespace RCP
{
    public class Templateworkday
    {
        public DateTime starttime;
        public DateTime endtime;
        public bool monfri;
        public bool saturday;
        public bool sunday;

        public Templateworkday(DateTime starttime, DateTime endtime, bool monfri, bool saturday, bool sunday)
        {
            this.starttime = starttime;
            this.endtime = endtime;
            this.monfri = monfri;
            this.saturday = saturday;
            this.sunday = sunday;
        }
        public Templateworkday()
        {
        }
        /// <summary>
        /// A template counts as empty when either time is exactly midnight or no day group is
        /// chosen, so 08:00 to 00:00 is empty. The parameterless constructor always yields an empty
        /// template.
        /// </summary>
        public bool IsEmpty()
        {
            if (isTimeEmpty(starttime))
            {
                return true;
            }
            if (isTimeEmpty(endtime))
            {
                return true;
            }
            if (!monfri&&!saturday&&!sunday)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Only hour, minute and second are checked; the date and milliseconds are ignored.
        /// </summary>
        private bool isTimeEmpty(DateTime time)
        {
            if(time.Hour==0 && time.Minute==0 && time.Second==0)
            {
                return true;
            }
            return false;
        }
    }
}
