/*
 * Shared format strings and character patterns for dates, percentages, currency and input checks,
 * plus a helper that writes a TimeSpan as hours and minutes.
 */
using System;
using System.Globalization;

namespace RCP
{
    /// <summary>
    /// Класс хранит стринги
    /// </summary>
    public static class Mystring
    {
        /// <summary>
        /// Конвертирует TimeSpan в стринг виду XX:YY
        /// </summary>
        public static string FormatTimeSpan(TimeSpan timespan)
        {
            // Hours are the truncated total and can pass 24: 1 day 2 h 5 min gives 26:05.
            return string.Format("{0}:{1:00}", (int)timespan.TotalHours, timespan.Minutes);
        }
        public static string onlydate = "yyyy-MM-dd";
        public static string monthday = "dd-MM";
        public static string hourandmin = "HH:mm";

        public static string fulldatetimedes = "yyyy-MM-dd HH:mm";
        public static string monthdayhourmin = "dd-MM HH:mm";

        /// <summary>
        /// A .NET percent format multiplies by 100: 0.1234 gives 12.34%.
        /// </summary>
        public static string percent = "#0.##%";

        public static string XLStimespanformat = "[HH]:MM";

        public static string exporttimeperiodformat = "dd-MM-yy";

        /// <summary>
        /// Each pattern is one bracketed set of forbidden symbols, and all three are identical.
        /// </summary>
        public static string charactersnotallowedname = @"[!@#$%^&*()=+*,.<>?;:'/\\""]";
        public static string charactersnotallowedsurname = @"[!@#$%^&*()=+*,.<>?;:'/\\""]";
        public static string charactersnotallowedphone = @"[!@#$%^&*()=+*,.<>?;:'/\\""]";
        public static string currencyexport = "c2";
        /// <summary>
        /// Both spreadsheet currency formats take their symbol from the current UI culture's
        /// region, fixed once when the class is first used.
        /// </summary>
        public static string xlscurrency = "#.##" + (new RegionInfo(System.Threading.Thread.CurrentThread.CurrentUICulture.LCID).CurrencySymbol);
        public static string odscurrency = "#\u00A0##0,00 [$" + (new RegionInfo(System.Threading.Thread.CurrentThread.CurrentUICulture.LCID).CurrencySymbol) + "-415]";
    }
}
