/*
 * Static usage counters and per-tab time totals, set up by start and advanced by addTimetab.
 */
using System;

namespace RCP {
    public static class Spy {
        public static DateTime appstarttime;
        public static DateTime tabchangetime;
        public static TimeSpan[] tabtime { get; set; } = new TimeSpan[6];
        public static int connectingcounter = 0;
        public static int synchronizationcounter = 0;
        public static int readingeventscounter = 0;

        /// <summary>
        /// Credits the tab being left with the time since the last change. For example, a change at
        /// 10:00 and a call at 10:05 with tabnum 2 add five minutes to slot 2. tabnum must be 0 to
        /// 5.
        /// </summary>
        public static void addTimetab(int tabnum) {
            tabtime[tabnum] = tabtime[tabnum].Add(DateTime.Now - tabchangetime);
            tabchangetime = DateTime.Now;
        }
        public static void start() {
            appstarttime = DateTime.Now;
            tabchangetime = DateTime.Now;
        }
    }

}
