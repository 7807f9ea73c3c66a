/*
 * Pairs a brush with a text description as a plain data holder.
 */
using System.Windows.Media;

namespace RCP
{
    public class Calendarcolor
    {
        public Brush color;
        public string description;
    }
}
