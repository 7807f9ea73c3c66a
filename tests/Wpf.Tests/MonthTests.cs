/*
 * Checks which days of 2020 Calendarcontrol.createHolidays marks as holidays, calling the private
 * method by reflection on an object made without its constructor.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class MonthTests
    {
        static MonthTests() { TestDatabase.LendWpf(); }

        [Fact]
        public void HolidaysMarkTheirDaysOfTheYear()
        {
            // The constructor builds the window's grid: the year's twelve Month rows are set here.
            var calendar = (Calendarcontrol)FormatterServices.GetUninitializedObject(typeof(Calendarcontrol));
            calendar.monthslist = Enumerable.Range(0, 12).Select(i => new Month()).ToList();
            CultureInfo culture = CultureInfo.CurrentCulture;
            // The call runs under the Polish culture, and the previous culture is put back right
            // after it.
            CultureInfo.CurrentCulture = new CultureInfo("pl-PL");
            typeof(Calendarcontrol).GetMethod("createHolidays", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(calendar, new object[] { 2020 });
            CultureInfo.CurrentCulture = culture;

            var marked = from m in Enumerable.Range(0, 12) from d in Enumerable.Range(0, 31)
                         where calendar.monthslist[m].days[d] != 0 select new DateTime(2020, m + 1, d + 1);
            Assert.All(marked, day => Assert.Equal((byte)daytypes.holiday, calendar.monthslist[day.Month - 1].days[day.Day - 1]));
            // For 2020 this list includes the movable dates: 12 and 13 April, 31 May and 11 June.
            Assert.Equal(new[] { "01-01", "01-06", "04-12", "04-13", "05-01", "05-03", "05-31", "06-11", "08-15", "11-01", "11-11", "12-25", "12-26" },
                marked.Select(day => day.ToString("MM-dd")));
        }
    }
}
