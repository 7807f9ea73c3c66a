/*
 * Event arguments carrying a progress percentage, held in one byte.
 */
using System;

namespace RCP
{
    public class Progressargs : EventArgs
    {
        public byte percent;

        public Progressargs(byte percent)
        {
            this.percent = percent;
        }
    }
}
