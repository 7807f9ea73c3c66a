/*
 * Represents a power-on record as an event with the cast frame ID, timestamp, database ID, device
 * address, an empty value and a resource-text description.
 */
using System;

namespace RCP
{
    public class PowerOnEvent : Abstractevent
    {
        public PowerOnEvent(int ID, DateTime timestamp, int IDdatabase, uint address)
        {
            this.ID = (frameID)ID;
            this.eventdate = timestamp;
            this.value = "";
            this.IDdatabase = IDdatabase;
            this.deviceaddress = address;
        }

        public override string description { get; set; } = Properties.Resources.textpoweronaction;
    }
}
