/*
 * Builds device records byte by byte and runs them through Parser.ParseEventFrames, checking the
 * decoded card, power-on and date-change events, a record rejected for its checksum, and the dates
 * given to records with an invalid time. Record writes the time with Parser.parseDateTimeToBytes,
 * so the tests also depend on that encoding matching what the parser reads.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class ParserTests
    {
        // One 16-byte record as the device stores it: id, time (s m h D M YY), 7 data bytes, type, checksum.
        internal static byte[] Record(byte id, DateTime time, byte[] data, byte type)
        {
            var r = new byte[16];
            r[0] = id;
            // The six time bytes fill indices 1 to 6, so index 5 is the month.
            new Parser().parseDateTimeToBytes(time).CopyTo(r, 1);
            // Shorter data leaves the remaining bytes of 7 to 13 as zero.
            data.CopyTo(r, 7);
            r[14] = type;
            // The checksum is the sum of the first 15 bytes plus 0xAA, cut to its low byte. For
            // example, a sum of 0x1F0 gives 0x1F0 + 0xAA = 0x29A, stored as 0x9A.
            r[15] = (byte)(r.Take(15).Sum(b => b) + 0xAA);
            return r;
        }

        internal static byte[] Buffer(params byte[][] records)
        {
            // Records start after two leading zero bytes.
            return new byte[2].Concat(records.SelectMany(r => r)).ToArray();
        }

        static List<Abstractevent> Parse(byte[] data, int records, ref int wrongdates)
        {
            bool end = false, possibleend = false;
            // The 3 passed here is the device address, which every decoded event is expected to
            // carry.
            return new Parser().ParseEventFrames(data, records, ref end, ref possibleend, 3, ref wrongdates);
        }

        [Fact]
        public void DecodesCardPowerOnAndDateChangeRecords()
        {
            var time = new DateTime(2023, 5, 17, 8, 30, 15);
            var newtime = new DateTime(2023, 5, 17, 9, 0, 0);
            byte[] card = { 0x0A, 0x1B, 0x2C, 0x3D, 0x4E };
            var data = Buffer(
                Record(254, time, card, 1),
                Record(252, time, new byte[0], 0),
                Record(253, time, new Parser().parseDateTimeToBytes(newtime), 0));
            int wrongdates = 0;

            var events = Parse(data, 3, ref wrongdates);

            Assert.Equal(3, events.Count);
            var cardevent = Assert.IsType<CardEvent>(events[0]);
            Assert.Equal(card, cardevent.RFID);
            Assert.Equal(1, cardevent.type);
            Assert.Equal("0A1B2C3D4E", cardevent.value);
            Assert.IsType<PowerOnEvent>(events[1]);
            Assert.Equal(newtime, Assert.IsType<DateChangeEvent>(events[2]).timestamp2);
            Assert.All(events, e => { Assert.Equal(time, e.eventdate); Assert.Equal(3u, e.deviceaddress); });
            Assert.Equal(0, wrongdates);
        }

        [Fact]
        public void RejectsRecordWithBadChecksum()
        {
            var record = Record(254, new DateTime(2023, 5, 17, 8, 30, 15), new byte[] { 1, 2, 3, 4, 5 }, 1);
            // Changing only the checksum byte makes the record fail its check, so nothing is
            // decoded.
            record[15]++;
            int wrongdates = 0;

            Assert.Empty(Parse(Buffer(record), 1, ref wrongdates));
        }

        [Fact]
        public void UndatedEventsGetLastGoodDate()
        {
            var good = new DateTime(2023, 5, 17, 8, 30, 15);
            var undated = Record(252, good, new byte[0], 0);
            undated[5] = 0; // month 0
            // The checksum is recomputed so that the record fails only on its date.
            undated[15] = (byte)(undated.Take(15).Sum(b => b) + 0xAA);
            int wrongdates = 0;
            var events = Parse(Buffer(Record(252, good, new byte[0], 0), undated, undated), 3, ref wrongdates);
            // The two undated records are counted in wrongdates but still returned as events.
            Assert.Equal(2, wrongdates);

            DateTime datetoglue = new DateTime();
            foreach (var e in events)
                e.IfDateIncorrectGlueDate(ref datetoglue);

            // The first, valid event sets datetoglue. Each undated one then takes the last date
            // plus one second, giving good, +1 s and +2 s.
            Assert.Equal(new[] { good, good.AddSeconds(1), good.AddSeconds(2) }, events.Select(e => e.eventdate));
            Assert.Equal(new[] { true, false, false }, events.Select(e => e.isCorrect));
        }
    }
}
