/*
 * Keeps one column-visibility bitmask per data grid, seven in all, loaded from application
 * settings when the class is first used. Bit i of a mask stands for column i. ChangeAtIndex
 * toggles a bit in the cached mask and immediately saves that mask back to its setting.
 */
using System;

namespace RCP
{
    public static class SettingParser
    {
        /// <summary>
        /// Index order matches ChangeSetting: 0 workers, 1 tokens, 2 worker events, 3 events, 4
        /// calendar, 5 worker reports, 6 reports.
        /// </summary>
        public static uint[] ColumnVisibilityUInts { get; private set; } = new uint[7];
        static SettingParser()
        {
            ColumnVisibilityUInts[0] = Properties.Settings.Default.workersdatagridcolumns;
            ColumnVisibilityUInts[1] = Properties.Settings.Default.tokensdatagridcolumns;
            ColumnVisibilityUInts[2] = Properties.Settings.Default.workerseventsdatagridcolumns;
            ColumnVisibilityUInts[3] = Properties.Settings.Default.eventsdatagridcolumns;
            ColumnVisibilityUInts[4] = Properties.Settings.Default.calendardatagridcolumns;
            ColumnVisibilityUInts[5] = Properties.Settings.Default.workersreportsdatagridcolumns;
            ColumnVisibilityUInts[6] = Properties.Settings.Default.reportsdatagridcolumns;
        }
        /// <summary>
        /// An index outside 0 to 6 changes nothing, but the settings are still saved.
        /// </summary>
        private static void ChangeSetting(int settingIndex, uint settingValue)
        {
            switch (settingIndex)
            {
                case 0:
                    Properties.Settings.Default.workersdatagridcolumns = settingValue;
                    break;
                case 1:
                    Properties.Settings.Default.tokensdatagridcolumns = settingValue;
                    break;
                case 2:
                    Properties.Settings.Default.workerseventsdatagridcolumns = settingValue;
                    break;
                case 3:
                    Properties.Settings.Default.eventsdatagridcolumns = settingValue;
                    break;
                case 4:
                    Properties.Settings.Default.calendardatagridcolumns = settingValue;
                    break;
                case 5:
                    Properties.Settings.Default.workersreportsdatagridcolumns = settingValue;
                    break;
                case 6:
                    Properties.Settings.Default.reportsdatagridcolumns = settingValue;
                    break;
            }
            Properties.Settings.Default.Save();
        }
        /// <summary>
        /// Tests bit number index of the mask. For example, mask 10 (binary 1010) with index 3
        /// checks value 8 and returns true, while index 2 checks 4 and returns false.
        /// </summary>
        public static bool GetBoolFromPosition(uint wholeNumber, int index)
        {
            uint bit = (uint)Math.Pow(2, index);
            return (wholeNumber & bit) != 0;
        }
        /// <summary>
        /// XOR toggles the column: mask 10 with itemIndex 2 becomes 14, and toggling again restores
        /// 10. gridIndex must be 0 to 6 or the array access throws.
        /// </summary>
        public static uint ChangeAtIndex(int gridIndex,int itemIndex)
        {
            uint valueToChange = (uint)Math.Pow(2, itemIndex);
            ColumnVisibilityUInts[gridIndex] ^= valueToChange;
            SettingParser.ChangeSetting(gridIndex, ColumnVisibilityUInts[gridIndex]);
            return ColumnVisibilityUInts[gridIndex];
        }

        /// <summary>
        /// These values change only in memory until Settings.Save runs, for example in
        /// ShowTutorialIfSet.
        /// </summary>
        public static void SetTutorialSettingTrue()
        {
            Properties.Settings.Default.tutorial0 = true;
            Properties.Settings.Default.tutorial1 = true;
            Properties.Settings.Default.tutorial2 = true;
            Properties.Settings.Default.tutorial3 = true;
            Properties.Settings.Default.tutorial4 = true;
        }
    }
}
