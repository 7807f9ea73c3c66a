/*
 * Holds a note's text, its database id and a short form for display.
 */
namespace RCP
{
    public class Note
    {
        public Note(string text, int IDdatabase)
        {
            this.text = text;
            this.IDdatabase = IDdatabase;
            // Text over 10 characters becomes its first 7 plus "...", and null text throws.
            textShort = text.Length > 10 ? text.Substring(0,7) + "..." : text;
        }

        public string text { get; private set; }
        public int IDdatabase { get; set; }
        public string textShort { get; private set; }
    }
}
