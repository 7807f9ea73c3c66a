using System;
using System.Net;

namespace RCP
{
    public class DownloadControl
    {
        /// <summary>
        /// Any failure is shown to the user through ExceptionControl, and the method returns false.
        /// </summary>
        public bool downloadFile(string url, string filename) //check if there is a connection and download a file to the disk
        {
            using (WebClient client = new WebClient())
            {
                try
                {
                    client.DownloadFile(url, filename);
                    return true;
                }
                catch (Exception ex)
                {
                    new ExceptionControl(ex, Properties.Resources.texterrordownloadingfile, false);
                    return false;
                }
            }
        }

    }
}
