using System.Linq;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class SettingParserTests
    {
        [Fact]
        public void ColumnChooserTogglesOneColumnAndSavesTheMask()
        {
            // The events grid (index 3): its menu item for column 2 hides it, a second click shows it again.
            uint mask = SettingParser.ChangeAtIndex(3, 2);
            Assert.Equal(new[] { true, true, false, true }, Enumerable.Range(0, 4).Select(i => SettingParser.GetBoolFromPosition(mask, i)));
            RCP.Properties.Settings.Default.Reload();
            Assert.Equal(mask, RCP.Properties.Settings.Default.eventsdatagridcolumns);
            Assert.True(SettingParser.GetBoolFromPosition(SettingParser.ChangeAtIndex(3, 2), 2));
        }
    }
}
