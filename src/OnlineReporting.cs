/*
 * Collects usage reports, stamps them with a UUID or hardware version, and posts them as JSON in a
 * "logs" array to Constants.URIlog through HttpControl. Reports are serialized, parsed back into a
 * JArray, and serialized again inside the wrapper object.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace RCP
{
    public class OnlineReporting
    {
        HttpControl httpControl = new HttpControl();
        List<ReportUsage> reportsList = new List<ReportUsage>();

        /// <summary>
        /// The list is not cleared after sending, so a second call posts the same reports again.
        /// </summary>
        public bool SendAllReports()
        {
            JArray jSonArray = JArray.Parse(JsonConvert.SerializeObject(reportsList));
            string guid = "";
            JObject jsObject = new JObject();
            jsObject.Add("logs", jSonArray);

            // guid is a local passed by ref, and its value is discarded after the post.
            return httpControl.doPostWithJson(JsonConvert.SerializeObject(jsObject), ref guid, Constants.URIlog);
        }

        public bool SendThisReport(ReportUsage report)
        {
            List<ReportUsage> usageslist = new List<ReportUsage>();
            usageslist.Add(report);
            JArray jSonArray = JArray.Parse(JsonConvert.SerializeObject(usageslist));
            string guid = "";
            JObject jsObject = new JObject();
            jsObject.Add("logs", jSonArray);

            return httpControl.doPostWithJson(JsonConvert.SerializeObject(jsObject), ref guid, Constants.URIlog);
        }

        public Task<bool> SendThisReportAsync(ReportUsage report)
        {
            List<ReportUsage> usageslist = new List<ReportUsage>();
            usageslist.Add(report);
            JArray jSonArray = JArray.Parse(JsonConvert.SerializeObject(usageslist));
            string guid = "";
            JObject jsObject = new JObject();
            jsObject.Add("logs", jSonArray);

            
            // The JSON wrapper is built on the calling thread, and only the post runs on the
            // thread pool.
            return Task.Run(() => httpControl.doPostWithJson(JsonConvert.SerializeObject(jsObject), ref guid, Constants.URIlog));
            
            
        }

        public void addUUIDToThisReport(string UUID, ReportUsage reportUsage)
        {
            reportUsage.UUID = UUID;
        }

        /// <summary>
        /// Stamping touches only reports already in the list; reports added later keep their own
        /// UUID and rcp values.
        /// </summary>
        public void addUUIDToReports(string UUID)
        {
            foreach (var report in this.reportsList)
            {
                report.UUID = UUID;
            }
        }

        public void addHWVersiontoReports(string hwversion)
        {
            foreach (var report in reportsList)
            {
                report.rcp = hwversion;
            }
        }

        public void addReportToList(ReportUsage reportUsage)
        {
            reportsList.Add(reportUsage);
        }

        /// <summary>
        /// IEnumerable covariance lets this take the list, so each ReportUsageInfo is stored as a
        /// ReportUsage.
        /// </summary>
        public void addReportsToList(List<ReportUsageInfo> reportsList)
        {
            this.reportsList.AddRange(reportsList);
        }
    }
}
