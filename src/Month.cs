using System.ComponentModel;

namespace RCP
{
    /// <summary>
    /// One calendar row: days[i] holds the daytypes value of day i + 1. Browsable(false) keeps the
    /// grid from adding a column of its own for the array next to the 31 day columns.
    /// </summary>
    public class Month
    {
        [Browsable(false)]
        public byte[] days { get; set; } = new byte[31];
    }
}
