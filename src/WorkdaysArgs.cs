/*
 * Wraps a list of Workday records as event data, keeping the list reference as given.
 */
using System;
using System.Collections.Generic;

namespace RCP
{
    public class Workdaysargs : EventArgs
    {
        public Workdaysargs(List<Workday> workdayslist)
        {
            this.workdayslist = workdayslist;
        }

        public List<Workday> workdayslist { get; set; }
    }
}
