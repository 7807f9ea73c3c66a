/*
 * Holds shared application settings as static strings. These are the database file paths under the
 * roaming application data folder, the version strings, the error-log address and endpoints, and
 * the firmware download sources. The local firmware and version files are placed next to the
 * executable.
 */
using System;

namespace RCP
{
    public static class Constants
    {
        //DataBase
        public static string dbnamestring = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\RCP\Database.db";
        /// <summary>
        /// Second database file kept in the same RCP folder as the main one.
        /// </summary>
        public static string dbnamestringcopy = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\RCP\Databasecopy.db";

        public static string emailforerrorlogs = "rcp.errorlog@vendor.example";
        public static string   appversion = "2.11";

        public static string URIlog = "https://logs.example/rcp/logs";

        public static string E303VersionString = "2";

        public static string URIfirmware = "http://vendor.example/RCP/firmware/firmware.bin";
        public static string firmwarePath = AppDomain.CurrentDomain.BaseDirectory + "firmware.bin";

        public static string URIfirmwareVersion = "http://vendor.example/RCP/firmware/version.txt";
        public static string firmwareVersionPath = AppDomain.CurrentDomain.BaseDirectory + "version.txt";
    }
}
