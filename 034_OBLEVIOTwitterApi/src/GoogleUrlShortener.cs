/*
 * Posts a long address as JSON to the Google URL Shortener API and returns the short form, and
 * separately checks whether an address answers a plain HTTP request. Both methods are static,
 * block until the server replies and keep no state. Failures are not thrown to the caller: they
 * become an empty string or false.
 */
namespace OBLEVIO.TwitterApi
{
    using System.Net;
    using System.IO;
    using System;
    using System.Text;

    public class GoogleUrlShortener
    {
        private const string key = "YOUR_GOOGLE_API_KEY";

        public static string getShortUrl(string url)
        {
            string shortUrl = "";

            var jData = "{\"longUrl\": \"" + url + "\"}";

            var request = (HttpWebRequest)WebRequest.Create("https://www.googleapis.com/urlshortener/v1/url?key=" + key);

            try
            {
                // Turning off Expect: 100-continue sends the JSON body straight away instead of
                // first waiting for the server's go-ahead.
                request.ServicePoint.Expect100Continue = false;
                request.Method = "POST";
                // ContentLength is set from the character count before the body is written; for
                // ASCII text this equals the number of bytes written below.
                request.ContentLength = jData.Length;
                request.ContentType = "application/json";
                request.Headers.Add("Cache-Control", "no-cache");

                using (var stream = request.GetRequestStream())
                {
                    byte[] jDataBytes = Encoding.ASCII.GetBytes(jData);
                    stream.Write(jDataBytes, 0, jDataBytes.Length);
                }

                using (var response = (HttpWebResponse)request.GetResponse())
                {
                    using (Stream responseStream = response.GetResponseStream())
                    {
                        using (var reader = new StreamReader(responseStream))
                        {
                            var responseText = reader.ReadToEnd();
                            // The anonymous template pulls only the id field out of the reply, and
                            // that value is returned as the short address; every other field is
                            // ignored.
                            var definition = new { id = "" };
                            shortUrl = Newtonsoft.Json.JsonConvert.DeserializeAnonymousType(responseText, definition).id;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure, from the network call to JSON parsing, is written to the console,
                // and the method then returns the empty string it started with.
                Console.WriteLine("GoogleUrlShortener: " + ex.Message);
                Console.WriteLine("GoogleUrlShortener: " + ex.StackTrace);
            }

            return shortUrl;
        }

        /// <summary>
        /// Any answer that is not a WebException counts as valid; an error status, an unreachable
        /// host or a text that is no http address returns false.
        /// </summary>
        public static Boolean isUrlIsValid(string url)
        {
            try
            {
                // A scheme such as ftp or file yields a request that is not an HttpWebRequest, so
                // the cast throws InvalidCastException and the method returns false.
                var request = (HttpWebRequest)WebRequest.Create(url);
                // The response is disposed at once, because getting one without an exception is
                // all that counts.
                using (var rsp = (HttpWebResponse)request.GetResponse())
                {

                }
                return true;
            }
            catch(Exception ex) when (ex is WebException || ex is UriFormatException || ex is NotSupportedException || ex is InvalidCastException)
            {
                // Exceptions outside these four types are not caught here and reach the caller.
                return false;
            }
        }
    }
}
