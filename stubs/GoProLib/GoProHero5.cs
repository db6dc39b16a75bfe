// Stand-in for GoProLib's GoProHero5 (control of a GoPro HERO5 camera over its own Wi-Fi), which can't be
// had: no such camera is reachable here, so it reports itself unavailable.
using System;

namespace GoProLib
{
    public class GoProHero5
    {
        public bool isAvailable { get { return false; } }
        public string getIpAddress { get { return string.Empty; } }
        public string getModelName { get { return string.Empty; } }
        public string getStreamUrl() { return string.Empty; }
        public void stopLiveStream() { }
    }
}
