/*
 * Builds usage reports. An abstract base holds the shared fields and stamps the application
 * version. One sealed subclass fills them from an exception: its message, a file-and-line location
 * and the local time. The other fills them with usage statistics, either passed in or read from
 * the static Spy counters, and turns tab times into a JSON-like string.
 */
using System;
using System.Diagnostics;
using System.Text;

namespace RCP {

    /// <summary>
    /// Subclass constructors set the protected fields. UUID and rcp have public setters, so code
    /// outside the hierarchy can fill them after construction.
    /// </summary>
    public abstract class ReportUsage {
        protected int IDdatabase {get;set;}
        public reportType type {
            get;
            protected set;
        }
        public string version {
            get;
            protected set;
        }
        public string UUID {
            get;
            set;
        }
        public string message {
            get;
            protected set;
        }
        public string rcp {
            get;
            set;
        }

        public ReportUsage() {
            version = Constants.appversion;
        }
    }

    public sealed class ReportUsageError : ReportUsage {

        public string place {
            get;
            private set;
        }
        public DateTime whenHappened {
            get;
            private set;
        }

        public ReportUsageError(Exception ex) : base() {
            type = reportType.error;
            message = ex.Message;
            place = getCodeInfo(ex);
            whenHappened = DateTime.Now;
        }

        public string getCodeInfo(Exception ex) {
            StackTrace st = new StackTrace(ex, true);
            StackFrame frame = st.GetFrame(st.FrameCount - 1);
            return frame == null ? "" : frame.GetFileName()+ frame.GetFileLineNumber();
        }
    }

    

    public sealed class ReportUsageInfo : ReportUsage {

        /// <summary>
        /// Names follow the order of the tab time array, so index i of the times is labelled with
        /// tabsnames[i].
        /// </summary>
        private readonly string[] tabsnames = { "Employees", "Device events", "Calendar", "Reports", "Device", "Settings" };
        public string tabs {
            get;
            private set;
        }
        public TimeSpan appTime {
            get;
            private set;
        }
        public int timesConn {
            get;
            private set;
        }
        public int timesRead {
            get;
            private set;
        }

        public ReportUsageInfo(TimeSpan[] tabtime, TimeSpan appTime, int timesConn, int timesRead, string rcp,int IDdatabase = 0) : base() {
            type = reportType.info;
            tabs = tabsToJsonString(tabtime);
            this.appTime = appTime;
            this.timesConn = timesConn;
            this.timesRead = timesRead;
            this.rcp = rcp;
            message = "Info Report";
            this.IDdatabase = IDdatabase;
        }

        public ReportUsageInfo(string tabs, TimeSpan appTime, int timesConn, int timesRead, string rcp, int IDdatabase=0) : base() {
            type = reportType.info;
            this.tabs = tabs;
            this.appTime = appTime;
            this.timesConn = timesConn;
            this.timesRead = timesRead;
            this.rcp = rcp;
            message = "Info Report";
            this.IDdatabase = IDdatabase;
        }
        /// <summary>
        /// Reads the live Spy statics, so appTime runs from Spy.appstarttime to now and is
        /// meaningful only after Spy.start has run. rcp is left unset by this constructor.
        /// </summary>
        public ReportUsageInfo() {
            type = reportType.info;
            tabs = tabsToJsonString(Spy.tabtime);
            appTime = DateTime.Now - Spy.appstarttime;
            timesConn = Spy.connectingcounter;
            timesRead = Spy.readingeventscounter;
            message = "Info Report";
            IDdatabase = 0;
        }

        /// <summary>
        /// Writes one object per tab. For example, times of 1:30 and 0:05 give
        /// [{"Employees":"00:01:30"},{"Device events":"00:00:05"}]. The array must have no more
        /// entries than tabsnames.
        /// </summary>
        private string tabsToJsonString(TimeSpan[] tabtime) {

            StringBuilder sb = new StringBuilder();
            sb.Append("[");

            for (int i=0;i<tabtime.Length;i++) {
                if (i != 0) {
                    sb.Append(",");
                }

                sb.Append("{\""+tabsnames[i] + "\":\"" + tabtime[i] + "\"}");
            }

            sb.Append("]");
            return sb.ToString();

        }
    }


}
