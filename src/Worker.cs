/*
 * Describes a worker with contact data, wage, tokens and an optional template workday, and defines
 * two ways to compare workers.
 */
using System.Collections.Generic;

namespace RCP
{
    public class Worker
    {
        public string name { get; set; }
        public string surname { get; set; }
        public List<Token> tokenlist { get; set; }
        public double wage { get; set; }
        public string phone { get; set; }
        public string email { get; set; }
        public string address { get; set; }
        public string position { get; set; }
        /// <summary>
        /// Not null by default, so WorkTimeProcess checks IsEmpty to decide whether to fall back to
        /// the global template.
        /// </summary>
        public Templateworkday templateworkday { get; set; } = new Templateworkday();
        //Database ID
        public int IDdatabase { get; set; }
        public bool hourlyrate { get; set; }

        public Worker()
        {
        }

        /// <summary>
        /// Sets every field except templateworkday, which keeps its empty default.
        /// </summary>
        public Worker(string name, string surname, List<Token> tokenlist, double wage, string phone, string email, string address, string position, int IDdatabase, bool hourlyrate)
        {
            this.name = name;
            this.surname = surname;
            this.tokenlist = tokenlist;
            this.wage = wage;
            this.phone = phone;
            this.email = email;
            this.address = address;
            this.position = position;
            this.IDdatabase = IDdatabase;
            this.hourlyrate = hourlyrate;
        }

        public void updateID(int ID)
        {
            IDdatabase = ID;
        }

        public int getID()
        {
            return IDdatabase;
        }

        /// <summary>
        /// Requires the exact same runtime type, then compares nine fields; tokenlist and
        /// templateworkday are not compared, strings compare ordinally and case-sensitively, and
        /// wage must match exactly as a double.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null || obj.GetType() != GetType())
                return false;

            var Worker = (Worker)obj;

            if (Worker.address != address)
                return false;
            if (Worker.email != email)
                return false;
            if (Worker.hourlyrate != hourlyrate)
                return false;
            if (Worker.IDdatabase != IDdatabase)
                return false;
            if (Worker.name != name)
                return false;
            if (Worker.phone != phone)
                return false;
            if (Worker.position != position)
                return false;
            if (Worker.surname != surname)
                return false;
            if (Worker.wage != wage)
                return false;

            return true;
        }

        /// <summary>
        /// Looser match on name and surname only, case-sensitive; w must not be null.
        /// </summary>
        public bool EqualsToParsedWorker(Worker w)
        {
            return w.name == name && w.surname == surname;
        }

        public override string ToString()
        {
            return name + " " + surname;
        }
    }
}
