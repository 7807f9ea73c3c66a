using System;

namespace RCP
{
    /// <summary>
    /// Outermost link of the chain built in ExceptionControl, so its create and save run after
    /// every inner log.
    /// </summary>
    public class DecoratorHttplog : DecoratorLog
    {
        private ReportUsageError reportUsageError; //object that holds the data
        private OnlineReporting onlineReporting = new OnlineReporting(); //object that realises http connection
        private DatabaseControl databaseControl = new DatabaseControl(); //database connection

        //every exception generates a report
        public override void create(Exception ex)
        {
            base.create(ex);

            reportUsageError = new ReportUsageError(ex); //create a report

            // The database is opened only to read the UUID and hardware version, and is closed
            // again before create returns.
            databaseControl.connect(false);
            string UUID = "";
            databaseControl.importUUID(ref UUID); //add UUID to report

            onlineReporting.addUUIDToThisReport(UUID, reportUsageError);

            string hardwareVersion = "";
            databaseControl.importHardwareVersion(ref hardwareVersion); //add rcp's hardware version to report
            reportUsageError.rcp = hardwareVersion;

            databaseControl.disconnect();
        }

        public override async void save()
        {
            // Runs before the first await, so the message, file and e-mail logs finish
            // synchronously. Removing it silently drops them.
            base.save(); //do not delete
            
            await onlineReporting.SendThisReportAsync(reportUsageError); //send report, let it go asynchronously

        }
    }
}
