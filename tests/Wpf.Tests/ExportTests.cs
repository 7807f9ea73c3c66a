/*
 * Writes the same workdays of two workers to xls, csv, ods and pdf through ExportControl, then
 * reads each file back to check what it holds. Every test gets a fresh temp folder, which Dispose
 * deletes with its contents. The January 2020 range keeps four of the five workdays: the one on 10
 * February is left out, and its absence is checked.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Xml.Linq;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using PdfSharp.Fonts;
using PdfSharp.Pdf.IO;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class ExportTests : IDisposable
    {
        /// <summary>
        /// An hourly-paid worker at rate 20, so that 12.5 h of January work gives 250.
        /// </summary>
        readonly Worker hourly = new Worker("Jan", "Kowalski", new List<Token>(), 20, "123", "jan@example.com", "", "", 1, true);
        /// <summary>
        /// A worker with a monthly amount, whose sheet is expected to say the salary cannot be
        /// calculated.
        /// </summary>
        readonly Worker monthly = new Worker("Anna", "Nowak", new List<Token>(), 4000, "", "", "", "", 2, false);
        readonly List<Workday> workdays;
        readonly string dir = Path.Combine(Path.GetTempPath(), "exporttests" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// The range runs to the last second of 31 January, so a workday starting exactly then
        /// still counts.
        /// </summary>
        static readonly DateTime from = new DateTime(2020, 1, 1), to = new DateTime(2020, 1, 31, 23, 59, 59);

        public ExportTests()
        {
            Directory.CreateDirectory(dir);
            var cardA = new Token("0102030405", 1, "karta A") { worker = hourly };
            var cardB = new Token("0A1B2C3D4E", 2, "") { worker = monthly };
            // Builds a workday on a card from start, length and type. worktime equals the length,
            // pause is a fixed 30 minutes and payrate is 1.
            Func<Token, DateTime, double, int, Workday> day = (t, start, hours, type) => new Workday(type, t)
            { starttime = start, endtime = start.AddHours(hours), worktime = TimeSpan.FromHours(hours), pausetime = TimeSpan.FromMinutes(30), payrate = 1f };
            workdays = new List<Workday> { day(cardA, new DateTime(2020, 1, 2, 8, 0, 0), 8, 0), day(cardA, new DateTime(2020, 1, 3, 8, 0, 0), 4.5, 0),
                day(cardA, new DateTime(2020, 2, 10, 8, 0, 0), 8, 0), day(cardB, new DateTime(2020, 1, 5, 8, 0, 0), 8, 1), day(cardB, to, 1, 0) };
            // The comment holds XML special characters. The csv, xls and ods checks look for them
            // unchanged, which shows that the ods writer escapes them.
            workdays[1].comment = "uwaga <&>";
        }

        public void Dispose() { Directory.Delete(dir, true); }

        string export(exportformats format)
        {
            // The file is named after the enum value, for example x.csv or x.ods, inside the
            // test's folder.
            string path = Path.Combine(dir, "x." + format);
            Assert.True(new ExportControl().export(format, path, new List<Worker> { hourly, monthly }, workdays, from, to, true));
            return path;
        }

        [Fact]
        public void NothingToExportWritesNoFile()
        {
            string path = Path.Combine(dir, "none.csv");
            // No workday falls in 2019, so export returns false and must not leave an empty file
            // behind.
            Assert.False(new ExportControl().export(exportformats.csv, path, new List<Worker> { hourly }, workdays, new DateTime(2019, 1, 1), new DateTime(2019, 12, 31), false));
            Assert.False(File.Exists(path));
        }

        [Fact]
        public void XlsHoldsTheWorkdays()
        {
            IWorkbook book;
            using (FileStream file = File.OpenRead(export(exportformats.xls)))
                book = new HSSFWorkbook(file);
            // One sheet per worker: index 0 holds the hourly worker, index 1 the monthly one.
            Assert.Equal(2, book.NumberOfSheets);
            List<ICell> a = cells(book.GetSheetAt(0)), b = cells(book.GetSheetAt(1));
            Assert.Contains(a, c => c.CellType == CellType.String && c.StringCellValue == "Kowalski");
            Assert.Contains(a, c => c.CellType == CellType.Numeric && DateUtil.IsCellDateFormatted(c) && c.DateCellValue == new DateTime(2020, 1, 2, 8, 0, 0));
            // Durations are stored as fractions of a day, so 12.5 h is 12.5 / 24 ≈ 0.5208.
            Assert.Contains(a, c => c.CellType == CellType.Numeric && Math.Abs(c.NumericCellValue - 12.5 / 24) < 1e-9);   // sum of 8 h and 4.5 h
            Assert.Contains(a, c => c.CellType == CellType.Numeric && c.NumericCellValue == 250);                          // 12.5 h x 20
            Assert.Contains(a, c => c.CellType == CellType.String && c.StringCellValue == "uwaga <&>");
            // No date cell may fall in February, which shows that the 10 February workday was
            // filtered by the range.
            Assert.DoesNotContain(a, c => c.CellType == CellType.Numeric && DateUtil.IsCellDateFormatted(c) && c.DateCellValue?.Month == 2);
            Assert.Contains(b, c => c.CellType == CellType.String && c.StringCellValue == RCP.Properties.Resources.textunabletocalculatesalary);
            Assert.Contains(b, c => c.CellType == CellType.String && c.StringCellValue == RCP.Properties.Resources.textworkdaytypeshortvacation);
            // The monthly worker's card has no name, so its number appears in the sheet instead.
            Assert.Contains(b, c => c.CellType == CellType.String && c.StringCellValue.Contains("0A1B2C3D4E"));
        }

        static List<ICell> cells(ISheet sheet)
        {
            // GetRow gives null for rows that were never created, so those are skipped before the
            // cells are flattened.
            return Enumerable.Range(0, sheet.LastRowNum + 1).Select(sheet.GetRow).Where(r => r != null).SelectMany(r => r.Cells).ToList();
        }

        [Fact]
        public void CsvHoldsTheWorkdays()
        {
            string text = File.ReadAllText(export(exportformats.csv));
            // 2020-01-03 12:30 is the end of the 8:00 start plus 4.5 h. 4:30 is that day's time,
            // and 12:30 is the worker's January total of 8:00 + 4:30.
            foreach (string part in new[] { "Jan", "Kowalski", "Nowak", "karta A", "0A1B2C3D4E", "2020-01-02 08:00", "2020-01-03 12:30", "8:00", "4:30", "12:30", "uwaga <&>",
                RCP.Properties.Resources.exportglobalsum, RCP.Properties.Resources.textunabletocalculatesalary })
                Assert.Contains(part, text);
            Assert.DoesNotContain("2020-02-10", text);
        }

        [Fact]
        public void OdsHoldsTheWorkdays()
        {
            string path = export(exportformats.ods), unzipped = Path.Combine(dir, "ods");
            ZipFile.ExtractToDirectory(path, unzipped);
            // An ods package must hold a mimetype entry with exactly this text.
            Assert.Equal("application/vnd.oasis.opendocument.spreadsheet", File.ReadAllText(Path.Combine(unzipped, "mimetype")));
            Assert.True(File.Exists(Path.Combine(unzipped, "META-INF", "manifest.xml")));
            XDocument content = XDocument.Load(Path.Combine(unzipped, "content.xml"));
            XNamespace table = "urn:oasis:names:tc:opendocument:xmlns:table:1.0", office = "urn:oasis:names:tc:opendocument:xmlns:office:1.0";
            // One table per worker, as with the xls sheets.
            Assert.Equal(2, content.Descendants(table + "table").Count());
            var cells = content.Descendants(table + "table").First().Descendants(table + "table-cell").ToList();
            Func<string, string, bool> has = (attribute, value) => cells.Any(c => (string)c.Attribute(office + attribute) == value);
            Assert.True(has("date-value", "2020-01-02T08:00:00"));
            // Durations are written as ISO 8601 time values: 4.5 h as PT4H30M0S and the 12.5 h
            // total as PT12H30M0S.
            Assert.True(has("time-value", "PT4H30M0S"));
            Assert.True(has("time-value", "PT12H30M0S"));
            Assert.True(has("value", "250"));
            Assert.Contains(cells, c => c.Value == "uwaga <&>");
            Assert.DoesNotContain(cells, c => ((string)c.Attribute(office + "date-value") ?? "").StartsWith("2020-02"));
        }

        class DejaVuResolver : IFontResolver
        {
            public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic) { return new FontResolverInfo("DejaVuSans"); }
            public byte[] GetFont(string faceName) { return File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf"); }
        }

        [Fact]
        public void PdfHasAPagePerWorker()
        {
            // Linux has no Arial: the test serves one font file to PDFsharp.
            if (GlobalFontSettings.FontResolver == null)
                GlobalFontSettings.FontResolver = new DejaVuResolver();
            using (var pdf = PdfReader.Open(export(exportformats.pdf), PdfDocumentOpenMode.Import))
                Assert.Equal(2, pdf.PageCount);
        }
    }
}
