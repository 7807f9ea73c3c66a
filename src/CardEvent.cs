/*
 * Records one card read from a device: the raw card bytes, a type byte, the database ID and the
 * device address. The card bytes are also kept as a hex string in value.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    public class CardEvent : Abstractevent
    {

        public override string description { set; get; } = Properties.Resources.textcardread;
        /// <summary>
        /// The constructor replaces this five-byte default with the caller's array.
        /// </summary>
        public byte[] RFID = new byte[5];
        public CardEvent(int ID, DateTime eventdate, byte[] RFID, byte type, int IDdatabase, uint address)
        {
            this.eventdate = eventdate;
            this.ID = (frameID)ID;
            this.RFID = RFID;
            this.type = type;
            // BitConverter gives "0A-FF" for bytes 0x0A and 0xFF, and removing the dashes leaves
            // "0AFF".
            this.value = BitConverter.ToString(RFID).Replace("-", "");
            this.IDdatabase = IDdatabase;
            this.deviceaddress = address;
        }

        public byte type { get; set; }

    }
}
