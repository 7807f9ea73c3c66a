/*
 * Builds command frames for a device and decodes the byte blocks it returns into event objects. A
 * read response holds consecutive 16-byte records starting at offset 2. Each record starts with a
 * frame ID, followed by a six-byte timestamp (second, minute, hour, day, month, year minus 2000),
 * and ends with a checksum byte. ParseEventFrames walks these records: it stops at the first
 * all-0xFF record, skips records whose checksum fails, and turns the rest into card, date-change
 * or power-on events through the getter helpers. Every frame builder except the single-byte one
 * emits 0x00, a command byte, a byte counting all bytes after the leading 0x00, and then its
 * payload.
 */
using System;
using System.Collections.Generic;

namespace RCP
{
    public class Parser
    {
        private const Byte FillBufferByte = 0xFE;
        private const Byte ReadByte = 0xFC;
        private const Byte WipeEventByte = 0xFB;
        private const Byte RestoreEventByte = 0xFA;
        private const Byte DisconnectByte = 0xF9;
        private const Byte SaveBufferByte = 0xFD;
        private DatabaseControl databasecontrol;
        private Token tokenmethods = new Token();
        /// <summary>
        /// Stride between records in a read response, so record n spans 2 + 16 * n to 17 + 16 * n
        /// (record 2 is bytes 34 to 49); the offsets quoted in the getters are those of record 0.
        /// </summary>
        private const int bpf = 16;
        

        public Parser()
        {
        }

        public void setDatabasecontrol(DatabaseControl databasecontrol)
        {
            this.databasecontrol = databasecontrol;
        }

        //Methods 

        public DateTime getDateTimeFromFrame(byte[] frame, int framenumber, ref int wrongdatecounter)
        {
            byte day, month, hour, minute, second;
            Int32 year;

            // The timestamp sits at offsets 3 to 8, right after the frame ID; the year byte is
            // added to 2000, so a byte of 30 gives year 2030.
            second = frame[3 + bpf * framenumber];
            minute = frame[4 + bpf * framenumber];
            hour = frame[5 + bpf * framenumber];
            day = frame[6 + bpf * framenumber];
            month = frame[7 + bpf * framenumber];
            year = frame[8 + bpf * framenumber] + 2000;

            // An impossible combination such as month 0 or day 31 in month 4 makes the DateTime
            // constructor throw; the counter is then incremented and the default DateTime (year 1)
            // is returned, which isDataOld treats as undecodable.
            try
            {
                return new DateTime(year, month, day, hour, minute, second);
            }
            catch (Exception)
            {
                wrongdatecounter++;
                return new DateTime();
            }
        }

        public DateTime getChangedDateTimeFromFrame(byte[] frame, int framenumber, ref int wrongdatecounter)
        {
            byte day, month, hour, minute, second;
            Int32 year;

            // Same layout as getDateTimeFromFrame, but this reads the second timestamp at offsets
            // 9 to 14; those bytes overlap the ones getRFIDFromFrame reads.
            second = frame[9 + bpf * framenumber];
            minute = frame[10 + bpf * framenumber];
            hour = frame[11 + bpf * framenumber];
            day = frame[12 + bpf * framenumber];
            month = frame[13 + bpf * framenumber];
            year = frame[14 + bpf * framenumber] + 2000;

            try
            {
                return new DateTime(year, month, day, hour, minute, second);
            }
            catch (Exception)
            {
                wrongdatecounter++;
                return new DateTime();
            }
        }

        public byte[] getRFIDFromFrame(byte[] frame, int framenumber)
        {
            byte[] rfid = new byte[5];
            // Copies the five bytes at offsets 9 to 13; for record 1 that is data[25] to data[29].
            Array.Copy(frame, 9 + bpf * framenumber, rfid, 0, 5);

            return rfid;
        }

        public byte getTypeOfCardEvent(byte[] frame, int framenumber)
        {
            // Offset 16 is the byte just before the checksum.
            return frame[16 + bpf * framenumber];
        }

        public bool isChecksumCorrect(byte[] data, int framenumber)
        {
            Byte sum = 0;

            // Sums offsets 2 to 16 in a wrapping byte, adds 0xAA and compares the result with
            // offset 17, the record's last byte; for example, bytes summing to 0x1234 leave 0x34,
            // and adding 0xAA gives 0xDE, which must match.
            for (int i = 0; i < 15; i++)
            {
                sum = (Byte)(sum + data[2 + i + bpf * framenumber]);
            }

            sum = (Byte)(sum + 0xAA);
            if (sum == data[17 + bpf * framenumber])
                return true;
            else
                return false;
        }

        public byte[] createReadFrame(UInt32 address, int reportsperread)
        {
            // Asks for 16 * reportsperread bytes from a 32-bit address sent most significant byte
            // first; the count is cast to a byte, so 15 records request 240 bytes while 16 would
            // wrap to 0.
            return new byte[] { 0x00, ReadByte, 0x07, (Byte)((address >> 24) & 0xFF), (Byte)((address >> (16)) & 0xFF), (Byte)((address >> 8) & 0xFF), (Byte)((address) & 0xFF), (Byte)(bpf * reportsperread) };
        }

        private bool isMemoryEmpty(byte[] data, int framenumber)
        {
            // A record whose sixteen bytes are all 0xFF counts as unwritten memory.
            for (int i = 2 + bpf * framenumber; i < (2 + bpf * (1 + framenumber)); i++)
            {
                if (data[i] != 0xFF)
                    return false;
            }
            return true;
        }

        private bool isWipedEvent(byte[] data, int framenumber)
        {
            // Requires offsets 2 to 16 all to be 0xAA and offset 17 to be 0xA0.
            for (int i = 2 + bpf * framenumber; i < (1 + bpf * (1 + framenumber)); i++)
            {
                if (data[i] != 0xAA)
                    return false;
            }

            if (data[1 + bpf * (1 + framenumber)] != 0xA0)
                return false;
            else
                return true;
        }

        /// <summary>
        /// Decodes up to reportsperread records, so data must hold at least 2 + 16 * reportsperread
        /// bytes; every event gets database ID 0 and the given address, and a record with a bad
        /// date is still kept but counted in wrongdatecounter.
        /// </summary>
        public List<Abstractevent> ParseEventFrames(byte[] data, int reportsperread, ref bool endspotted, ref bool possibleendspotted, uint address, ref int wrongdatecounter)
        {
            Reportargs emptyreport = Reportargs.Emptyreport;
            List<Abstractevent> events = new List<Abstractevent>();

            for (int i = 0; i < reportsperread; i++)
            {

                if (isMemoryEmpty(data, i))
                {
                    // The first empty record flags a possible end and stops the loop, so any
                    // records after it in the same block are ignored.
                    possibleendspotted = true;
                    break;
                }
                else if (isChecksumCorrect(data, i))
                {
                    // Only checksum-valid records reach this point; a failing record produces no
                    // event and the loop moves on.
                    DateTime timestamp = getDateTimeFromFrame(data, i, ref wrongdatecounter);
                    try
                    {
                        // Casting a byte to an enum does not throw, so an ID matching no case
                        // falls through the switch and yields no event.
                        Abstractevent.frameID frame = (Abstractevent.frameID)data[2 + bpf * i];
                        switch (frame)
                        {
                            case (Abstractevent.frameID.card):
                                CardEvent newevent = new CardEvent(data[2 + bpf * i], timestamp, getRFIDFromFrame(data, i), getTypeOfCardEvent(data, i), 0, address);
                                events.Add(newevent);
                                break;
                            case (Abstractevent.frameID.datachange):
                                events.Add(new DateChangeEvent(data[2 + bpf * i], timestamp, getChangedDateTimeFromFrame(data, i, ref wrongdatecounter), 0, address));
                                break;
                            case (Abstractevent.frameID.poweron):
                                events.Add(new PowerOnEvent(data[2 + bpf * i], timestamp, 0, address));
                                break;
                            // The deleted variants build the same event types as their plain
                            // counterparts and additionally set isDeleted.
                            case (Abstractevent.frameID.deletedcard):
                                CardEvent newevent2 = new CardEvent(data[2 + bpf * i], timestamp, getRFIDFromFrame(data, i), getTypeOfCardEvent(data, i), 0, address);
                                newevent2.isDeleted = true;
                                events.Add(newevent2);
                                break;
                            case (Abstractevent.frameID.deleteddatachange):
                                DateChangeEvent newevent3 = new DateChangeEvent(data[2 + bpf * i], timestamp, getChangedDateTimeFromFrame(data, i, ref wrongdatecounter), 0, address);
                                newevent3.isDeleted = true;
                                events.Add(newevent3);
                                break;
                            case (Abstractevent.frameID.deletedpoweron):
                                PowerOnEvent newevent4 = new PowerOnEvent(data[2 + bpf * i], timestamp, 0, address);
                                newevent4.isDeleted = true;
                                events.Add(newevent4);
                                break;
                        }
                    }
                    catch (Exception ex)
                    {
                        // An exception while building an event is passed to ExceptionControl with
                        // the frame-error text; that record is skipped and the loop continues.
                        new ExceptionControl(ex, Properties.Resources.texterrorframe, false);
                    }
                }
            }

            return events;
        }

        private bool isDataOld(byte[] data, int framenumber, DateTime lastreadeventdate, ref DateTime neweventdate, ref int wrongdatecounter)
        {
            try
            {
                neweventdate = getDateTimeFromFrame(data, framenumber, ref wrongdatecounter);
                // The getter returns the default DateTime for an undecodable date, and such a
                // record is never treated as old.
                if (neweventdate == new DateTime())
                    return false;

                // The comparison is strict, so a record with exactly the last read date is not
                // old.
                if (lastreadeventdate > neweventdate)
                    return true;
                else
                    return false;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool compareRFIDRegisters(byte[] frame, byte[] RFID)
        {
            // Uses fixed bytes 13 to 17 regardless of record number, the same bytes the
            // one-argument getRFIDFromFrame copies; frame needs at least 18 bytes and RFID at
            // least 5.
            if (frame[13] == RFID[0] && frame[14] == RFID[1] && frame[15] == RFID[2] && frame[16] == RFID[3] && frame[17] == RFID[4])
            {
                return true;
            }

            return false;
        }

        public byte[] getRFIDFromFrame(byte[] frame)
        {
            byte[] rfid = new byte[5];
            Array.Copy(frame, 13, rfid, 0, 5);

            return rfid;
        }

        //Frame creation
        public byte[] createFillBufferFrame(byte[] data)
        {
            // The count byte is data.Length + 2, so a payload longer than 253 bytes wraps it; the
            // array is then grown to 3 + data.Length and the payload copied in after the header.
            byte[] FillBufferFrame = new byte[] { 0x00, FillBufferByte, (Byte)(data.Length + 2) };
            Array.Resize(ref FillBufferFrame, data.Length + 3);
            Array.Copy(data, 0, FillBufferFrame, 3, data.Length);
            return FillBufferFrame;
        }

        public byte[] parseDateTimeToBytes(DateTime timestamp)
        {
            // Inverse of the frame timestamp layout, so a year outside 2000 to 2255 wraps when
            // cast to a byte.
            return new byte[] { (byte)(timestamp.Second), (byte)(timestamp.Minute), (byte)(timestamp.Hour), (byte)(timestamp.Day), (byte)(timestamp.Month), (byte)((timestamp.Year - 2000)) };
        }

        public byte[] createSaveBufferFrame(UInt32 address)
        {
            // Header with count 6, then the address most significant byte first; the wipe and
            // restore frames below differ only in the command byte.
            return new byte[] { 0x00, SaveBufferByte, 0x06, (Byte)((address >> 24) & 0xFF), (Byte)((address >> (16)) & 0xFF), (Byte)((address >> 8) & 0xFF), (Byte)((address) & 0xFF) };
        }

        public byte[] createWipeEventFrame(UInt32 address)
        {
            return new byte[] { 0x00, WipeEventByte, 0x06, (Byte)((address >> 24) & 0xFF), (Byte)((address >> (16)) & 0xFF), (Byte)((address >> 8) & 0xFF), (Byte)((address) & 0xFF) };
        }

        public byte[] createRestoreEventFrame(UInt32 address)
        {
            return new byte[] { 0x00, RestoreEventByte, 0x06, (Byte)((address >> 24) & 0xFF), (Byte)((address >> (16)) & 0xFF), (Byte)((address >> 8) & 0xFF), (Byte)((address) & 0xFF) };
        }

        public byte[] createDisconnectFrame()
        {
            // The count byte 8 covers the command byte, itself and the six 0xAA bytes.
            return new byte[] { 0x00, DisconnectByte, 0x08, 0xAA, 0xAA, 0xAA, 0xAA, 0xAA, 0xAA };
        }

        public byte[] createEnterBootloaderFrame()
        {
            // A single byte with no header or count byte.
            return new byte[] { 0x01 };
        }
    }
}
