// Stand-in for GoProLib's GoProHero5 (control of a GoPro HERO5 camera over its own Wi-Fi), which can't be
// had. The camera is looked for at the address in the environment variable GOPRO_ADDRESS (none set: no
// camera): it is there when its control page (http://<address>/gp/gpControl) answers, which also names
// its model, and its live stream is that address's RTSP stream.
using System;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;

namespace GoProLib
{
    public class GoProHero5
    {
        public bool isAvailable { get { return Info() != null; } }
        public string getIpAddress { get { return Environment.GetEnvironmentVariable("GOPRO_ADDRESS") ?? string.Empty; } }

        public string getModelName
        {
            get
            {
                Match m = Regex.Match(Info() ?? string.Empty, "\"model_name\"\\s*:\\s*\"([^\"]*)\"");
                return m.Success ? m.Groups[1].Value : string.Empty;
            }
        }

        public string getStreamUrl() { return isAvailable ? string.Format("rtsp://{0}:8554/live", getIpAddress) : string.Empty; }
        public void stopLiveStream() { }

        /// <summary>The camera's control page, or null where no camera answers.</summary>
        private string Info()
        {
            if (getIpAddress.Length == 0) return null;
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(string.Format("http://{0}/gp/gpControl", getIpAddress));
                request.Timeout = 2000;
                using (WebResponse response = request.GetResponse())
                using (StreamReader reader = new StreamReader(response.GetResponseStream()))
                    return reader.ReadToEnd();
            }
            catch (WebException)
            {
                return null;
            }
        }
    }
}
