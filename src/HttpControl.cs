/*
 * Posts a JSON string to a URI with HttpWebRequest and collects the JSON reply. doPostWithJson
 * writes the body through writeRequest, waits for the response, then reads it through readRequest.
 * Any failed step returns false and leaves outputJson unchanged.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Net;
using System.IO;

namespace RCP
{
    public class HttpControl
    {
        public bool writeRequest(HttpWebRequest request, byte[] data)
        {
            try
            {
                using (Stream stream = request.GetRequestStream())
                {
                    stream.Write(data, 0, data.Length);
                }
            }
            catch (Exception)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Buffers the whole response in memory. On a read failure the out array is empty and the
        /// method returns false.
        /// </summary>
        public bool readRequest(HttpWebResponse response, out byte[] bytes)
        {
            using (Stream stream = response.GetResponseStream())
            {
                try
                {
                    using (MemoryStream memory = new MemoryStream())
                    {
                        stream.CopyTo(memory);
                        bytes = memory.ToArray();
                    }
                    return true;
                }
                catch (Exception)
                {
                    bytes = new byte[0]; //empty array
                    return false;
                }
                finally
                {
                    stream.Close(); // can insert trace/throws

                }

            }
        }

        public bool doPostWithJson(string serializedJson, ref string outputJson, string URI)
        {
            //https://docs.microsoft.com/en-us/dotnet/api/system.net.httpwebrequest?view=netframework-4.8

            //Create a new request object to the mentioned URL.
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(URI);

            //Set the Method property of the request to POST.
            request.Method = "POST";
            // Timeout is in milliseconds, so GetRequestStream and GetResponse each give up after 5
            // seconds.
            request.Timeout = 5000;
            request.KeepAlive = false;
            byte[] data = Encoding.UTF8.GetBytes(serializedJson);

            request.ContentType = "application/json; charset=UTF-8";
            request.Accept = "application/json";

            // ContentLength must be set before writeRequest opens the request stream.
            request.ContentLength = data.Length;


            if (!writeRequest(request, data))
            {
                return false;
            }
            HttpWebResponse response;
            try
            {
                // HttpWebRequest throws WebException for error statuses such as 404 or 500, so
                // those cases end in the catch below.
                response = (HttpWebResponse)request.GetResponse();
            }
            catch (Exception)
            {
                return false;
            }

            // Success codes other than 200 also fail; for example, a 204 reply returns false even
            // though the server accepted the post.
            if (response.StatusCode != HttpStatusCode.OK)
            {
                return false;
            }
            if (!readRequest(response, out data))
            {
                return false;
            }
            // An empty body still returns true but leaves outputJson as the caller set it.
            if (data.Length != 0)
            {
                outputJson = Encoding.UTF8.GetString(data);
            }
            return true;
        }

    }
}
