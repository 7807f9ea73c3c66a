using System;

namespace RCP
{
    /// <summary>
    /// Event logged when the device clock was set; eventdate holds when it was logged and
    /// timestamp2 the time that was applied.
    /// </summary>
    class DateChangeEvent : Abstractevent
    {
        //action that represents a date change on the device
        public DateTime timestamp2;

        public override string description { get; set; } = Properties.Resources.textdatechange; //gets a message that tells the user that this action is a data change

        public DateChangeEvent(int ID, DateTime timestamp1, DateTime timestamp2, int IDdatabase, uint address)
        {
            this.ID = (frameID)ID;
            this.eventdate = timestamp1;
            this.timestamp2 = timestamp2;
            // The "/" in this format is the current culture's date separator, so the text can
            // differ between machines. Seconds are dropped.
            this.value = timestamp2.ToString("HH:mm dd/MM/yyyy"); //value will represent date that was applied with precision to minutes 
            this.IDdatabase = IDdatabase;
            this.deviceaddress = address;
        }
    }
}
