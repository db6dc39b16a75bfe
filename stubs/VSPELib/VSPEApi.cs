// Stand-in for VSPELib's VSPEApi (the API of a Windows virtual serial port driver), which can't be had:
// no such driver exists here, so neither activation nor initialisation succeeds.
namespace VSPELib
{
    public class VSPEApi
    {
        public bool vspe_activate(string key) { return false; }
        public bool vspe_initialize() { return false; }
    }
}
