// Stand-in for NAppUpdate.Framework: only the members RCP's UpdateControl uses. Its feed is XML whose <file path=".." url=".."/> elements each name a file of the application folder and where its new version is.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Xml.Linq;
using NAppUpdate.Framework.Common;
using NAppUpdate.Framework.Sources;

namespace NAppUpdate.Framework.Sources
{
    public interface IUpdateSource
    {
        string GetUpdatesFeed();
        void GetData(string url, string localFile);
    }

    public class SimpleWebSource : IUpdateSource
    {
        public SimpleWebSource(string feedUrl) { FeedUrl = feedUrl; }
        public string FeedUrl { get; set; }
        public string GetUpdatesFeed() { using (var client = new WebClient()) return client.DownloadString(FeedUrl); }
        public void GetData(string url, string localFile) { using (var client = new WebClient()) client.DownloadFile(url, localFile); }
    }
}

namespace NAppUpdate.Framework.Common
{
    public class UpdateProgressInfo
    {
        public int Percentage { get; set; }
    }

    public delegate void ReportProgressDelegate(UpdateProgressInfo currentStatus);

    public class UpdateProcessAsyncResult : IAsyncResult
    {
        internal Task Work;
        internal UpdateProcessAsyncResult(object state) { AsyncState = state; }
        public object AsyncState { get; }
        public WaitHandle AsyncWaitHandle => ((IAsyncResult)Work).AsyncWaitHandle;
        public bool CompletedSynchronously => false;
        public bool IsCompleted => Work.IsCompleted;
        // Waits for the preparation and throws what stopped it.
        public void EndInvoke() { Work.GetAwaiter().GetResult(); }
    }
}

namespace NAppUpdate.Framework
{
    public sealed class UpdateManager
    {
        public static UpdateManager Instance { get; } = new UpdateManager();
        readonly string tempFolder = Path.Combine(Path.GetTempPath(), "NAppUpdate", AppDomain.CurrentDomain.FriendlyName);
        readonly string appFolder = AppDomain.CurrentDomain.BaseDirectory;
        List<KeyValuePair<string, string>> updates = new List<KeyValuePair<string, string>>();
        volatile bool aborted;

        UpdateManager() { }

        public event ReportProgressDelegate ReportProgress;
        public IUpdateSource UpdateSource { get; set; }
        public int UpdatesAvailable => updates.Count;

        // Removes what the last ApplyUpdates left of the replaced files.
        public void ReinstateIfRestarted()
        {
            foreach (string old in Directory.GetFiles(appFolder, "*.old", SearchOption.AllDirectories))
                try { File.Delete(old); } catch (IOException) { } catch (UnauthorizedAccessException) { }
        }

        public void CheckForUpdates()
        {
            // Every file element in the feed counts as an update in this stub, with no conditions
            // checked, unlike NAppUpdate, whose tasks only count when their conditions say the
            // local file needs replacing.
            updates = XDocument.Parse(UpdateSource.GetUpdatesFeed()).Descendants("file")
                .Select(f => new KeyValuePair<string, string>((string)f.Attribute("path"), (string)f.Attribute("url"))).ToList();
        }

        public IAsyncResult BeginPrepareUpdates(AsyncCallback callback, object state)
        {
            aborted = false;
            var result = new UpdateProcessAsyncResult(state);
            result.Work = Task.Run(() =>
            {
                for (int i = 0; i < updates.Count; i++)
                {
                    if (aborted) throw new OperationCanceledException();
                    string target = Path.Combine(tempFolder, updates[i].Key);
                    Directory.CreateDirectory(Path.GetDirectoryName(target));
                    UpdateSource.GetData(updates[i].Value, target);
                    ReportProgress?.Invoke(new UpdateProgressInfo { Percentage = (i + 1) * 100 / updates.Count });
                }
            });
            result.Work.ContinueWith(t => callback?.Invoke(result));
            return result;
        }

        // A running file can be renamed but not overwritten: each old file steps aside as .old.
        public void ApplyUpdates(bool relaunchApplication, bool updaterDoLogging, bool updaterShowConsole)
        {
            foreach (var update in updates)
            {
                string target = Path.Combine(appFolder, update.Key);
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                if (File.Exists(target))
                {
                    File.Delete(target + ".old");
                    File.Move(target, target + ".old");
                }
                File.Copy(Path.Combine(tempFolder, update.Key), target);
            }
            // updaterDoLogging and updaterShowConsole are ignored in this stub, and relaunching
            // just starts the entry assembly and exits. NAppUpdate instead hands the work to its
            // separate updater process, which those two flags configure.
            if (relaunchApplication && updates.Count > 0)
            {
                Process.Start(Assembly.GetEntryAssembly().Location);
                Environment.Exit(0);
            }
        }

        public void Abort() { aborted = true; }

        public void CleanUp()
        {
            if (Directory.Exists(tempFolder)) Directory.Delete(tempFolder, true);
            updates.Clear();
        }
    }
}
