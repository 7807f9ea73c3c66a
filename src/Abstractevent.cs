using System;

namespace RCP
{
    /// <summary>
    /// Events can be copied with Clone(). The copy is shallow: it copies every field, including the
    /// database ID and the flags.
    /// </summary>
    public class Abstractevent : ICloneable
    {
        /// <summary>
        /// Types of event
        /// </summary>
        public enum frameID : int
        {
            /// <summary>
            /// Add/delete token - with sign
            /// </summary>
            card = 254,
            /// <summary>
            /// Change token properties - with sign
            /// </summary>
            datachange = 253,
            /// <summary>
            /// Power on/power off - with sign
            /// </summary>
            poweron = 252,
            /// <summary>
            /// Delete token - without history
            /// </summary>
            deletedcard = 126,
            /// <summary>
            /// Change token properties - without history
            /// </summary>
            deleteddatachange = 125,
            /// <summary>
            /// Power on/power off - without history
            /// </summary>
            deletedpoweron = 124,
            /// <summary>
            /// Firmware version
            /// </summary>
            firmupd = 208
        }

        /// <summary>
        /// Type of event
        /// </summary>
        public frameID ID;
        /// <summary>
        /// Local event database ID id DB where event are stored
        /// </summary>
        protected int IDdatabase; 
        /// <summary>
        /// Date of event
        /// </summary>
        public virtual DateTime eventdate { get; set;  } 
        /// <summary>
        /// Event description
        /// </summary>
        public virtual string description { get; set; } 
        /// <summary>
        /// Event value
        /// </summary>
        public virtual string value { get; set; }
        /// <summary>
        /// Adress of device where event happened
        /// </summary>
        public uint deviceaddress { get; set; } 
        /// <summary>
        /// True if datetime is correct, if it is corrupted, it is set to false
        /// </summary>
        public bool isCorrect { get; set; } 
        /// <summary>
        /// True if event was deleted
        /// </summary>
        public bool isDeleted { get; set;  } 
        /// <summary>
        /// Local event database ID id DB where event are stored
        /// </summary>
        public int IDDatabase
        {
            get { return IDdatabase; }
            set { IDdatabase = value; }
        }

        /// <summary>
        /// Execute glue function if datatime is corrupted
        /// </summary>
        /// <param name="datetoglue">The reference datetime to glue event datetime</param>
        public void IfDateIncorrectGlueDate(ref DateTime datetoglue)
        {
            // An eventdate equal to default(DateTime), midnight of 0001-01-01, means the device
            // sent no usable date.
            if (eventdate == new DateTime())
            {
                // The event takes the reference time, and the reference moves one second on, so
                // consecutive undated events get increasing stamps. For example, a reference of
                // 10:00:00 gives events at 10:00:00 and 10:00:01.
                eventdate = datetoglue;
                datetoglue = datetoglue.AddSeconds(1);
                isCorrect = false;
            }
            else
            {
                // A valid date resets the reference to one second after this event, so the next
                // undated event lands just after it.
                datetoglue = eventdate.AddSeconds(1);
                isCorrect = true;
            }
        }

        /// <summary>
        /// Compares two events
        /// </summary>
        public bool CompareAction(Abstractevent action)
        {
            // Events match on date, device address and value only; ID, description and the flags
            // are ignored. The non-short-circuit & evaluates all three comparisons.
            return ((eventdate == action.eventdate) & (deviceaddress == action.deviceaddress) & (value == action.value));
        }

        /// <summary>
        /// Clone object method
        /// </summary>
        public object Clone()
        {
            return MemberwiseClone();
        }

    }
}
