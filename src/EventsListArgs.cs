/*
 * Bundles a list of events into one object, keeping the caller's list reference.
 */
using System.Collections.Generic;

namespace RCP
{
    public class EventsListArgs
    {
        public List<Abstractevent> eventslist; //event holder

        public EventsListArgs(List<Abstractevent> eventslist)
        {
            this.eventslist = eventslist;
        }
    }
}
