/*
 * Holds one day for a token: start and end times, the work, pause and remote totals built up by
 * WorkTimeProcess, the stamped events, a type code, a pay multiplier and a comment.
 */
using System;
using System.Collections.Generic;
using RCP.Properties;

namespace RCP
{
    public class Workday
    {
        public DateTime starttime { get; set; }
        public DateTime endtime { get; set; }
        public TimeSpan worktime { get; set; } = new TimeSpan(0, 0, 0);
        public TimeSpan pausetime { get; set; } = new TimeSpan(0, 0, 0);
        public TimeSpan remotetime { get; set; } = new TimeSpan(0, 0, 0);
        public string comment { get; set; }
        /// <summary>
        /// Starts true; WorkTimeProcess sets it false when any event of the day is incorrect.
        /// </summary>
        public bool correct { get; set; } = true;
        public int IDdatabase { get; set; }
        //Which type of workday? 0 = normal, 1 = vacation, 2 = free day, 3 = sick leave, 4 = absence, 5 = unpaid leave
        public int typebyte { get; set; }
        //Price per hour multiplier
        public float payrate { get; set; }
        /// <summary>
        /// Starts empty, so events can be added without a null check.
        /// </summary>
        public List<CardEvent> actionlist { get; set; } = new List<CardEvent>();
        public Token token { get; set; }

        public Workday(int typebyte, Token token)
        {
            this.typebyte = typebyte;
            this.token = token;
        }

        /// <summary>
        /// Maps the type code to a short resource label; type 0 gives an empty string and any code
        /// outside 0 to 5 gives a fixed marker text.
        /// </summary>
        public string typebyteToTypeString()
        {
            switch (typebyte)
            {
                case 0:
                    return "";
                case 1:
                    return Resources.textworkdaytypeshortvacation;
                case 2:
                    return Resources.textworkdaytypeshortrequest;
                case 3:
                    return Resources.textworkdaytypeshorthealth;
                case 4:
                    return Resources.textworkdaytypeshortabsence;
                case 5:
                    return Resources.textworkdaytypeshortunpaid;
                default:
                    return "NOT IMPLEMENTED";
            }
        }

        public override string ToString()
        {
            return string.Format($"Start: {starttime} End: {endtime} Comment: {comment} ID: {IDdatabase} TypeByte: {typebyte}");
        }
    }
}
