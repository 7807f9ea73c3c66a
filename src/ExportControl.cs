/*
 * Turns workdays into export files. export keeps the workdays that start inside an inclusive
 * interval and builds one sheet for each chosen worker in workerRows, as rows of typed cells. It
 * then hands the sheets to the one writer that matches the format. The rows hold no formatting:
 * each writer decides how a DateTime, TimeSpan, float, decimal or string cell looks, and text
 * gives the shared plain form used by csv, pdf and the ods display text. The class keeps no state
 * apart from the font setting made once by the static constructor, and each writer replaces any
 * file already at path.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Security;
using System.Text;
using System.Text.RegularExpressions;
using CsvHelper;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using RCP.Properties;

namespace RCP
{
    /// <summary>
    /// The member names double as file extensions in Exportwindow's save dialog, so renaming one
    /// changes the extension offered to the user.
    /// </summary>
    public enum exportformats { xls, ods, csv, pdf }

    /// <summary>
    /// Filters workdays and writes the export files. Names no WPF type: Exportwindow calls it.
    /// </summary>
    public class ExportControl
    {
        /// <summary>
        /// Both bounds are inclusive and only starttime is compared, so a workday that starts just
        /// before end is kept whole even if it runs past end.
        /// </summary>
        public List<Workday> getIntervalWorkdays(List<Workday> workdays, DateTime start, DateTime end)
        {
            return workdays.Where(w => w.starttime >= start && w.starttime <= end).ToList();
        }

        public List<Workday> getWorkerWorkdays(List<Workday> workdays, Worker worker)
        {
            // Workdays without a token are dropped, since they cannot be tied to any worker.
            return workdays.Where(w => w.token != null && Equals(w.token.worker, worker)).ToList();
        }

        /// <summary>
        /// Writes the workers' workdays between start and end (both inclusive) to path; false when
        /// there is nothing to write.
        /// </summary>
        public bool export(exportformats format, string path, List<Worker> workers, List<Workday> workdays, DateTime start, DateTime end, bool salary)
        {
            // The interval is filtered once and reused for the emptiness check and for every
            // sheet; returning false here happens before any file is opened, so a file already at
            // path stays as it was.
            List<Workday> interval = getIntervalWorkdays(workdays, start, end);
            if (!workers.Any(worker => getWorkerWorkdays(interval, worker).Any()))
                return false;
            // Every chosen worker gets a sheet, even one with no workdays in the interval, which
            // then holds only the header rows and zero sums. The number from 1 stays at the front
            // after CreateSafeSheetName shortens the name and replaces characters forbidden in
            // sheet names, so two workers with the same name still get distinct sheets.
            var sheets = workers.Select((worker, i) => new KeyValuePair<string, List<object[]>>(
                WorkbookUtil.CreateSafeSheetName((i + 1) + " " + worker.name + " " + worker.surname),
                workerRows(worker, getWorkerWorkdays(interval, worker), start, end, salary))).ToList();
            switch (format)
            {
                case exportformats.xls: writeXls(path, sheets); break;
                case exportformats.ods: writeOds(path, sheets); break;
                case exportformats.csv: writeCsv(path, sheets); break;
                case exportformats.pdf: writePdf(path, sheets); break;
            }
            return true;
        }

        // Cells keep their type for the writers: DateTime, TimeSpan, float (pay rate), decimal (money), string.
        private List<object[]> workerRows(Worker worker, List<Workday> days, DateTime start, DateTime end, bool salary)
        {
            // Pay is shown only when it is requested and the worker has an hourly rate; otherwise
            // the eleventh column stays null, and the writers leave it empty.
            bool paid = salary && worker.hourlyrate;
            var rows = new List<object[]>
            {
                new object[] { Resources.exportworktimetitle },
                new object[] { Resources.exportworkerinfo },
                new object[] { Resources.exportname, worker.name, Resources.exportsurname, worker.surname },
                new object[] { Resources.exportphone, worker.phone, Resources.exportemail, worker.email },
                new object[] { Resources.exportperiod, start.ToString(Mystring.exporttimeperiodformat) + " - " + end.ToString(Mystring.exporttimeperiodformat) },
                new object[] { "" }
            };
            // The note row warns that pay was requested but cannot be worked out for a worker
            // without an hourly rate.
            if (salary && !worker.hourlyrate)
                rows.Add(new object[] { Resources.textunabletocalculatesalary });
            rows.Add(new object[] { Resources.exportcard, Resources.exportdayofweek, Resources.exportstarttime, Resources.exportendtime, Resources.exportworktime,
                Resources.exportpausetime, Resources.exportremotetime, Resources.exporttype, Resources.exportpayrate, Resources.exportcomments, paid ? Resources.checkboxcalculatesalary : null });
            // Pay is hours times wage times the day's pay rate: 7.5 hours at a wage of 20 with pay
            // rate 1.5 gives 225. The product is worked out in floating point and only then cast
            // to decimal.
            Func<Workday, decimal> pay = w => (decimal)(w.worktime.TotalHours * worker.wage * w.payrate);
            // A sum row lines up with the detail rows: the label goes in the card column, the
            // summed work, pause and remote times go in their own columns, and the pay total goes
            // in the last column. Ticks are added so no time is rounded, and an empty list gives
            // zero times and zero pay.
            Func<IEnumerable<Workday>, string, object[]> sum = (list, label) => new object[] { label, null, null, null,
                new TimeSpan(list.Sum(w => w.worktime.Ticks)), new TimeSpan(list.Sum(w => w.pausetime.Ticks)), new TimeSpan(list.Sum(w => w.remotetime.Ticks)),
                null, null, null, paid ? (object)list.Sum(pay) : null };
            // Sorting before grouping keeps each card's rows in time order and puts the cards in
            // the order of their first workday. GroupBy uses default equality on the Token
            // objects, because Token does not override Equals.
            foreach (var card in days.OrderBy(w => w.starttime).GroupBy(w => w.token))
            {
                // A card without a name is shown by its hex number.
                string cardname = string.IsNullOrEmpty(card.Key.name) ? card.Key.RFIDstring : card.Key.name;
                foreach (Workday w in card)
                    rows.Add(new object[] { cardname, w.starttime.ToString("dddd"), w.starttime, w.endtime, w.worktime, w.pausetime, w.remotetime,
                        w.typebyteToTypeString(), w.payrate, w.comment, paid ? (object)pay(w) : null });
                // Each card's subtotal follows its own rows, and the global sum over all the
                // worker's days closes the sheet.
                rows.Add(sum(card, Resources.exportcardsum + " " + cardname));
            }
            rows.Add(sum(days, Resources.exportglobalsum));
            return rows;
        }

        /// <summary>
        /// Gives the plain-text form of a cell using the Mystring format strings. A null cell, or
        /// any value that is not one of these types, gives an empty string, so csv and pdf print it
        /// as blank.
        /// </summary>
        private static string text(object v)
        {
            if (v is DateTime) return ((DateTime)v).ToString(Mystring.fulldatetimedes);
            if (v is TimeSpan) return Mystring.FormatTimeSpan((TimeSpan)v);
            if (v is float) return ((float)v).ToString(Mystring.percent);
            if (v is decimal) return ((decimal)v).ToString(Mystring.currencyexport);
            return v as string ?? "";
        }

        private void writeXls(string path, List<KeyValuePair<string, List<object[]>>> sheets)
        {
            var workbook = new HSSFWorkbook();
            // The four styles are made once per workbook and shared by all cells, instead of one
            // per cell, because the xls format caps how many cell styles a workbook may hold.
            IDataFormat formats = workbook.CreateDataFormat();
            Func<string, ICellStyle> style = f => { ICellStyle s = workbook.CreateCellStyle(); s.DataFormat = formats.GetFormat(f); return s; };
            ICellStyle date = style(Mystring.fulldatetimedes), time = style(Mystring.XLStimespanformat), percent = style(Mystring.percent), money = style(Mystring.xlscurrency);
            foreach (var sheet in sheets)
            {
                ISheet s = workbook.CreateSheet(sheet.Key);
                for (int r = 0; r < sheet.Value.Count; r++)
                {
                    IRow row = s.CreateRow(r);
                    for (int c = 0; c < sheet.Value[r].Length; c++)
                    {
                        object v = sheet.Value[r][c];
                        // A null value creates no cell at all, which leaves a blank in the sheet.
                        if (v == null) continue;
                        ICell cell = row.CreateCell(c);
                        if (v is DateTime) { cell.SetCellValue((DateTime)v); cell.CellStyle = date; }
                        else if (v is TimeSpan) { cell.SetCellValue(((TimeSpan)v).TotalDays); cell.CellStyle = time; }
                        else if (v is float) { cell.SetCellValue((float)v); cell.CellStyle = percent; }
                        else if (v is decimal) { cell.SetCellValue((double)(decimal)v); cell.CellStyle = money; }
                        else cell.SetCellValue((string)v);
                    }
                }
                // Eleven columns match the widest rows; the width is in 1/256 of a character, so
                // each column is 18 characters wide.
                for (int c = 0; c < 11; c++) s.SetColumnWidth(c, 18 * 256);
            }
            // File.Create replaces an existing file at path.
            using (FileStream file = File.Create(path))
                workbook.Write(file);
        }

        private void writeCsv(string path, List<KeyValuePair<string, List<object[]>>> sheets)
        {
            // The byte order mark lets spreadsheet programs detect UTF-8. CsvHelper takes its
            // delimiter from the current culture's list separator, so the separator changes with
            // the system's regional settings.
            using (var writer = new StreamWriter(path, false, new UTF8Encoding(true)))
            using (var csv = new CsvWriter(writer, CultureInfo.CurrentCulture))
                foreach (var sheet in sheets)
                {
                    foreach (object[] row in sheet.Value)
                    {
                        foreach (object v in row) csv.WriteField(text(v));
                        csv.NextRecord();
                    }
                    // All sheets go into one csv file, with an empty record between workers; rows
                    // keep their own lengths and are not padded.
                    csv.NextRecord();
                }
        }

        // PDFsharp 6 reads the Windows fonts (Arial) only when told so, before its first font.
        static ExportControl()
        {
            PdfSharp.Fonts.GlobalFontSettings.UseWindowsFontsUnderWindows = true;
        }

        private void writePdf(string path, List<KeyValuePair<string, List<object[]>>> sheets)
        {
            var document = new PdfDocument();
            var font = new XFont("Arial", 7);
            foreach (var sheet in sheets)
            {
                // Starting with no graphics gives each sheet its own first page. A new landscape
                // page begins once y passes 560, and with rows 11 points apart from y = 30 that
                // allows 49 rows on a page.
                XGraphics g = null;
                double y = 0;
                foreach (object[] row in sheet.Value)
                {
                    if (g == null || y > 560)
                    {
                        PdfPage page = document.AddPage();
                        page.Orientation = PdfSharp.PageOrientation.Landscape;
                        g = XGraphics.FromPdfPage(page);
                        y = 30;
                    }
                    for (int c = 0; c < row.Length; c++)
                        g.DrawString(text(row[c]), font, XBrushes.Black, new XRect(30 + c * 66, y, 65, 10), XStringFormats.TopLeft);
                    y += 11;
                }
            }
            document.Save(path);
        }

        // A minimal OpenDocument spreadsheet: mimetype, content.xml and the manifest.
        private void writeOds(string path, List<KeyValuePair<string, List<object[]>>> sheets)
        {
            // Takes the symbol between "[$" and the first "-" that follows, so a format written as
            // [$€-407] gives €; with no match the symbol is empty.
            string symbol = Regex.Match(Mystring.odscurrency, @"\[\$(.*)-").Groups[1].Value;
            var content = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?><office:document-content xmlns:office=\"urn:oasis:names:tc:opendocument:xmlns:office:1.0\" "
                + "xmlns:style=\"urn:oasis:names:tc:opendocument:xmlns:style:1.0\" xmlns:text=\"urn:oasis:names:tc:opendocument:xmlns:text:1.0\" "
                + "xmlns:table=\"urn:oasis:names:tc:opendocument:xmlns:table:1.0\" xmlns:number=\"urn:oasis:names:tc:opendocument:xmlns:datastyle:1.0\" office:version=\"1.2\"><office:automatic-styles>"
                + "<number:date-style style:name=\"N1\"><number:year number:style=\"long\"/><number:text>-</number:text><number:month number:style=\"long\"/><number:text>-</number:text><number:day number:style=\"long\"/>"
                + "<number:text> </number:text><number:hours number:style=\"long\"/><number:text>:</number:text><number:minutes number:style=\"long\"/></number:date-style>"
                + "<number:time-style style:name=\"N2\" number:truncate-on-overflow=\"false\"><number:hours/><number:text>:</number:text><number:minutes number:style=\"long\"/></number:time-style>"
                + "<number:percentage-style style:name=\"N3\"><number:number number:decimal-places=\"0\" number:min-integer-digits=\"1\"/><number:text>%</number:text></number:percentage-style>"
                + "<number:currency-style style:name=\"N4\"><number:number number:decimal-places=\"2\" number:min-integer-digits=\"1\" number:grouping=\"true\"/><number:text> </number:text><number:currency-symbol>"
                + SecurityElement.Escape(symbol) + "</number:currency-symbol></number:currency-style>");
            // The cell styles ce1 to ce4 bind cells to the data styles N1 to N4: date, time,
            // percentage and currency.
            for (int i = 1; i <= 4; i++)
                content.Append("<style:style style:name=\"ce" + i + "\" style:family=\"table-cell\" style:data-style-name=\"N" + i + "\"/>");
            content.Append("</office:automatic-styles><office:body><office:spreadsheet>");
            foreach (var sheet in sheets)
            {
                content.Append("<table:table table:name=\"" + SecurityElement.Escape(sheet.Key) + "\">");
                foreach (object[] row in sheet.Value)
                {
                    content.Append("<table:table-row>");
                    foreach (object v in row)
                    {
                        // A null cell is still written as an empty cell, so the cells after it
                        // stay in their columns.
                        if (v == null) { content.Append("<table:table-cell/>"); continue; }
                        // Each typed cell stores its value in an office attribute in invariant
                        // culture, and the formatted text from text() goes in text:p. A TimeSpan
                        // is written as whole total hours, so 27 h 5 min becomes PT27H5M0S. The N2
                        // style shows hours past 24 because it does not truncate on overflow.
                        if (v is DateTime) content.Append("<table:table-cell table:style-name=\"ce1\" office:value-type=\"date\" office:date-value=\"" + ((DateTime)v).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture) + "\">");
                        else if (v is TimeSpan) content.Append("<table:table-cell table:style-name=\"ce2\" office:value-type=\"time\" office:time-value=\"PT" + (int)((TimeSpan)v).TotalHours + "H" + ((TimeSpan)v).Minutes + "M" + ((TimeSpan)v).Seconds + "S\">");
                        else if (v is float) content.Append("<table:table-cell table:style-name=\"ce3\" office:value-type=\"percentage\" office:value=\"" + ((float)v).ToString(CultureInfo.InvariantCulture) + "\">");
                        else if (v is decimal) content.Append("<table:table-cell table:style-name=\"ce4\" office:value-type=\"currency\" office:value=\"" + ((decimal)v).ToString(CultureInfo.InvariantCulture) + "\">");
                        else content.Append("<table:table-cell office:value-type=\"string\">");
                        content.Append("<text:p>" + SecurityElement.Escape(text(v)) + "</text:p></table:table-cell>");
                    }
                    content.Append("</table:table-row>");
                }
                content.Append("</table:table>");
            }
            content.Append("</office:spreadsheet></office:body></office:document-content>");
            string manifest = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><manifest:manifest xmlns:manifest=\"urn:oasis:names:tc:opendocument:xmlns:manifest:1.0\" manifest:version=\"1.2\">"
                + "<manifest:file-entry manifest:full-path=\"/\" manifest:media-type=\"application/vnd.oasis.opendocument.spreadsheet\"/>"
                + "<manifest:file-entry manifest:full-path=\"content.xml\" manifest:media-type=\"text/xml\"/></manifest:manifest>";
            // ZipFile.Open in Create mode fails if the file already exists, so any old file is
            // removed first.
            File.Delete(path);
            // The mimetype entry comes first and is stored uncompressed, as OpenDocument requires.
            // The writers emit no byte order mark, so the entry holds exactly the media type text.
            using (ZipArchive zip = ZipFile.Open(path, ZipArchiveMode.Create))
                foreach (var entry in new[] { new[] { "mimetype", "application/vnd.oasis.opendocument.spreadsheet" }, new[] { "content.xml", content.ToString() }, new[] { "META-INF/manifest.xml", manifest } })
                    using (var writer = new StreamWriter(zip.CreateEntry(entry[0], entry[0] == "mimetype" ? CompressionLevel.NoCompression : CompressionLevel.Optimal).Open(), new UTF8Encoding(false)))
                        writer.Write(entry[1]);
        }
    }
}
