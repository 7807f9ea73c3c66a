/*
 * Checks that a workday template survives a round trip through a fresh database file. Reading from
 * a new database leaves the template empty. A template saved with setSettings is then read back by
 * getSettings into a blank one.
 */
using System;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class WorkdayTemplateTests
    {
        [Fact]
        public void DefaultWorkdayIsSavedAndReadBack()
        {
            var database = TestDatabase.Open(new DatabaseControl());
            // As the window asks: a new database holds no template, so the dialog offers its own defaults.
            var template = new Templateworkday(new DateTime(), new DateTime(), false, false, false);
            Assert.True(database.getSettings(template));
            Assert.True(template.IsEmpty());

            Assert.True(database.setSettings(new Templateworkday(new DateTime(2000, 1, 1, 7, 30, 0), new DateTime(2000, 1, 1, 15, 30, 0), true, true, false)));
            template = new Templateworkday(new DateTime(), new DateTime(), false, false, false);
            Assert.True(database.getSettings(template));
            database.disconnect();
            // The asserts compare whole DateTime values, so the stored date part must come back
            // unchanged along with the time of day.
            Assert.Equal(new DateTime(2000, 1, 1, 7, 30, 0), template.starttime);
            Assert.Equal(new DateTime(2000, 1, 1, 15, 30, 0), template.endtime);
            Assert.True(template.monfri && template.saturday && !template.sunday);
        }
    }
}
