/*
 * Event arguments carrying a list of events for a report, plus a shared static instance.
 */
using System.Collections.Generic;

namespace RCP
{
    public class Reportargs : System.EventArgs
    {
        public List<Abstractevent> reporteventlist;
        public static readonly Reportargs Emptyreport;

        public Reportargs(List<Abstractevent> reporteventlist)
        {
            this.reporteventlist = reporteventlist;
        }
    }
}
