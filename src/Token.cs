using System;
using System.Linq;

namespace RCP
{
    /// <summary>
    /// A card: RFID holds its 5 bytes in the order the device sends them, RFIDstring the same bytes
    /// as hex text (e.g. 0A1B2C3D4E). The database keeps the card as the number returnrfidint gives.
    /// </summary>
    public class Token
    {
        public byte[] RFID = new byte[5];
        public string RFIDstring { get { return BitConverter.ToString(RFID).Replace("-", ""); } }
        public string name { get; set; }
        public Worker worker { get; set; }
        public int IDdatabase { get; set; }

        public Token()
        {
        }

        public Token(string RFIDstring, int IDdatabase, string name)
        {
            this.RFID = StringToByteArray(RFIDstring);
            this.IDdatabase = IDdatabase;
            this.name = name;
        }

        public Token(byte[] RFID, Worker worker, int IDdatabase, string name)
        {
            this.RFID = RFID;
            this.worker = worker;
            this.IDdatabase = IDdatabase;
            this.name = name;
        }

        /// <summary>
        /// The card bytes read as a little-endian number, the inverse of DatabaseControl's
        /// BitConverter.GetBytes and Array.Resize to 5 bytes.
        /// </summary>
        public ulong returnrfidint(byte[] RFID)
        {
            byte[] bytes = (byte[])RFID.Clone();
            Array.Resize(ref bytes, 8);
            return BitConverter.ToUInt64(bytes, 0);
        }

        /// <summary>
        /// Hex text to bytes, two digits a byte; throws ArgumentException on anything else, as OldRCPDataParser expects.
        /// </summary>
        public byte[] StringToByteArray(string hex)
        {
            if (hex.Length % 2 != 0 || !hex.All(Uri.IsHexDigit))
                throw new ArgumentException("Niepoprawny numer karty: " + hex, "hex");
            return Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray();
        }

        /// <summary>
        /// Matches on the card number only, so a freshly parsed token can be paired with its
        /// stored record.
        /// </summary>
        public bool EqualsToParsedToken(Token t)
        {
            return RFID.SequenceEqual(t.RFID);
        }

        public override string ToString()
        {
            return string.IsNullOrEmpty(name) ? RFIDstring : name;
        }
    }
}
