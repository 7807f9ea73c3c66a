using System;
using System.IO;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class ExceptionControlTests
    {
        // The chain as ExceptionControl.decore links it, less the message box (WPF) and the e-mail (a
        // fixed outside address); the log server is a closed loopback port.
        [Fact]
        public void ChainWritesItsFileAndLeavesTheDatabaseFree()
        {
            Constants.URIlog = "http://127.0.0.1:1/logs";
            var db = TestDatabase.Open(new DatabaseControl());
            Assert.True(db.ifNotExistCreateUUID());
            Assert.True(db.createHardwareVersionIfNotExists());
            string path = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\RCP\errors.err";
            File.Delete(path);
            var ex = new Exception("Database migrate x"); // never thrown, as the update's migration hands it

            var file = new DecoratorFilelog();
            var http = new DecoratorHttplog();
            http.setLog(file);
            http.create(ex);
            Assert.False(new OnlineReporting().SendThisReportAsync(new ReportUsageError(ex)).Result);
            http.save();

            Assert.Contains("Database migrate x", File.ReadAllText(path));
            TestDatabase.Worker(db);
            db.disconnect();
        }
    }
}
