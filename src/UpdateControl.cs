/*
 * Checks a web listing for newer versions, shows their change notes and, if the user agrees,
 * downloads the update through NAppUpdate. It then runs SQL migrations taken from the listing and
 * applies the update. askForUpdate starts the work, and the OnUpdatesPrepared callback finishes
 * it. Progress reports drive the progress bar and restart an idle timer. Closing the progress
 * window, or the timer firing after a stretch with no progress, cancels the token and aborts the
 * update manager.
 */
using NAppUpdate.Framework;
using NAppUpdate.Framework.Common;
using NAppUpdate.Framework.Sources;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Xml;
using System.Windows.Threading;

namespace RCP {
    public class UpdateControl {


        XmlControl xmlControl = new XmlControl();
        DatabaseControl databaseControl = new DatabaseControl();
        Progresswindow progressWindow;
        private CancellationTokenSource cancelTokenSrc;
        private CancellationToken cancelToken;

        /// <summary>
        /// The listing is saved next to the executable before parsing; its version nodes supply
        /// number, changes and sqlupdate elements.
        /// </summary>
        private string updateVersionXmlFileUrl = "https://updates.example/RCP/app/listing.gmd";
        private string updateVersionXmlFileName = AppDomain.CurrentDomain.BaseDirectory + "updatelisting.gmd";
        private string nodeArchitecture = "/versions/version";
        private string numberNode = "number";
        private string descriptionNode = "changes";
        private string updatesSqlString = "sqlupdate";
        private IAsyncResult updateResult;
        private DispatcherTimer updateIdleTimer = new DispatcherTimer();
        private List<string> updateQueries = new List<string>();
        public UpdateControl() {
            UpdateManager.Instance.ReportProgress += Instance_ReportProgress;
            UpdateManager.Instance.UpdateSource = new SimpleWebSource("https://updates.example/RCP/app/versioninfo.xml");
            UpdateManager.Instance.ReinstateIfRestarted();

        }
        /// <summary>
        /// Splits seconds into minutes and seconds, so 75 gives 1 minute 15 seconds. The countdown
        /// itself begins only when resetUpdateTimer runs on a progress report.
        /// </summary>
        void startUpdateTimer(int seconds) {
            updateIdleTimer.Interval=new TimeSpan(0, seconds / 60, seconds % 60);
            updateIdleTimer.Stop();
            updateIdleTimer.Tick+=Updateidletimer_Tick;
        }

        /// <summary>
        /// Runs when no progress arrives within the interval: it stops the timer, cancels the token
        /// and aborts the update. An abort failure is reported rather than thrown.
        /// </summary>
        private void Updateidletimer_Tick(object sender, EventArgs e) {
            stopUpdateTimer();
            cancelTokenSrc.Cancel();
            try {
                UpdateManager.Instance.Abort();
            }catch(Exception ex) {
                new ExceptionControl(ex, Properties.Resources.texterrorupdate, false);
            }
        }

        void stopUpdateTimer() {
            updateIdleTimer.Stop();
        }

        /// <summary>
        /// Stop followed by Start restarts the full interval, so the timer fires only after a gap
        /// with no progress.
        /// </summary>
        void resetUpdateTimer() {
            updateIdleTimer.Stop();
            updateIdleTimer.Start();
        }

        public void askForUpdate(bool notifyOnUpToDate) {
            progressWindow = new Progresswindow();

            DownloadControl downloadControl = new DownloadControl();

            progressWindow.Closed += Progresswindow_Closed;
            if (!downloadControl.downloadFile(this.updateVersionXmlFileUrl, updateVersionXmlFileName)) {
                return;
            }

            XmlDocument xmlDoc;
            if (!xmlControl.loadFile(updateVersionXmlFileName, out xmlDoc)) {
                return;

            }
            XmlNodeList nodelist = xmlControl.getNodes(xmlDoc, nodeArchitecture);

            // Version numbers are compared as integers with the dots removed, so "1.2.3" becomes
            // 123, and only newer nodes are kept.
            nodelist = xmlControl.getOnlyNewNodes(nodelist, numberNode, Int32.Parse(Constants.appversion.Replace(".", "")));

            if (nodelist.Count == 0) {
                if (notifyOnUpToDate) {
                    MessageBoxControl.ShowMessage(Properties.Resources.textappuptodate, Properties.Resources.textupdate, MessageBoxButton.OK, MessageStyle.defaultstyle);
                }
                return;
            }

            // When the newest node has notes for the current UI language, such as a "changesde"
            // element, that element is used instead. The field keeps this value for later calls.
            if (nodelist.Item(nodelist.Count - 1).SelectSingleNode(descriptionNode + System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName) != null) {
                descriptionNode = "changes" + System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName;
            }

            int localversion = Int32.Parse(Constants.appversion.Replace(".", ""));

            var infotext = xmlControl.getPairsOfValuesFromNodes(nodelist, numberNode, descriptionNode);
            Dictionary<int, string> infotextparsed = xmlControl.convertDictionaryToVersionDictionary(infotext);

            //filter
            var filtered =
                from item in infotextparsed
                where item.Key > localversion
                select item;

            Dictionary<int, string> changes = filtered.ToDictionary(item => item.Key, item => item.Value);
            string changeslist = "";
            foreach (KeyValuePair<int, string> item in changes) {
                // Puts a dot after the first digit, so key 123 shows as "--1.23--" followed by its
                // quoted note.
                changeslist += "--" + item.Key.ToString().Insert(1, ".") + "--\n\"" + item.Value + "\"\n";
            }

            if (MessageBoxControl.ShowMessage(Properties.Resources.textupdatesavailable + changeslist + Properties.Resources.textwouldyouliketoupdate, Properties.Resources.textupdate, MessageBoxButton.YesNo, MessageStyle.defaultstyle) == MessageBoxResult.No) {
                return;
            }

            // Migration queries are collected from the newer nodes before the download starts.
            updateQueries = xmlControl.getStringsFromNodes(nodelist, updatesSqlString);

            UpdateManager updateManager = UpdateManager.Instance;
            try {
                updateManager.CleanUp();
                updateManager.CheckForUpdates();

                if (updateManager.UpdatesAvailable == 0) {

                    MessageBoxControl.ShowMessage(Properties.Resources.texterrorupdateimpossible, "", MessageBoxButton.OK, MessageStyle.error);
                    return;
                }
                // The window and the five-second watchdog are set up only after the check finds an
                // update. The token source is created before the asynchronous preparation begins.
                progressWindow.Show();
                startUpdateTimer(5);
                cancelTokenSrc = new CancellationTokenSource();
                cancelToken = cancelTokenSrc.Token;
                updateResult = updateManager.BeginPrepareUpdates(new AsyncCallback(OnUpdatesPrepared), null);


            } catch (Exception ex) {

                // Any failure while checking or starting preparation is reported, the window is
                // closed and the manager is cleaned up.
                new ExceptionControl(ex, Properties.Resources.texterrorupdate, false);
                progressWindow.Close();
                updateManager.CleanUp();
            }

        }
        
        /// <summary>
        /// This also fires when OnUpdatesPrepared closes the window, so Abort runs after every
        /// attempt, not only when the user closes the window.
        /// </summary>
        private void Progresswindow_Closed(object sender, EventArgs e) {
            UpdateManager updateManager = UpdateManager.Instance;
            if (cancelTokenSrc != null)
                cancelTokenSrc.Cancel();
            if (updateManager == null)
                return;

            updateManager.Abort();
        }

        /// <summary>
        /// Completion callback of BeginPrepareUpdates; it can run off the UI thread, so the window
        /// is closed through the dispatcher. EndInvoke rethrows any preparation error into the
        /// catch. Migrations run before ApplyUpdates, and if any query fails the update is not
        /// applied. In every case, finally still cleans up and closes the window.
        /// </summary>
        private void OnUpdatesPrepared(IAsyncResult ar) {
            stopUpdateTimer();

            UpdateProcessAsyncResult updateResult = (UpdateProcessAsyncResult)ar;
            try {

                updateResult.EndInvoke();
                if (ar.IsCompleted) {
                    databaseControl.connect(false);
                    if (!migrateDatabase(this.updateQueries))
                        return;
                    databaseControl.disconnect();

                    UpdateManager.Instance.ApplyUpdates(true,false,false);

                }
            }
            catch (Exception ex) {
                new ExceptionControl(ex, Properties.Resources.texterrorupdate, false);
            }
            finally {

                UpdateManager.Instance.CleanUp();
                Application.Current.Dispatcher.Invoke(() => {
                    progressWindow.Close();
                });
            }
        }

        /// <summary>
        /// Progress may arrive on a worker thread, so the bar is set directly only when the
        /// dispatcher grants access and is otherwise set through Invoke. Each report restarts the
        /// idle timer.
        /// </summary>
        void Instance_ReportProgress(UpdateProgressInfo currentStatus) {
            resetUpdateTimer();
            if (progressWindow.progressbar.Dispatcher.CheckAccess())
                progressWindow.progressbar.Value = currentStatus.Percentage;
            else {
                progressWindow.progressbar.Dispatcher.Invoke(() => {
                    progressWindow.progressbar.Value = currentStatus.Percentage;
                });
            }
        }
        private bool downloadVersionXML() {
            DownloadControl downloadControl = new DownloadControl();
            if (!downloadControl.downloadFile(this.updateVersionXmlFileUrl, updateVersionXmlFileName)) {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Runs every query in order and continues after a failure, reporting each failed query.
        /// Returns false if any query failed.
        /// </summary>
        private Boolean migrateDatabase(List<String> changes) {
            bool ret = true;

            foreach (var sqlquery in changes) {
                if (!databaseControl.executeQuery(sqlquery)) {
                    ret = false;
                    new ExceptionControl(new Exception("Database migrate " + sqlquery), Properties.Resources.texterrormigratingdatabase, false);
                }
            }

            return ret;
        }
    }
}
