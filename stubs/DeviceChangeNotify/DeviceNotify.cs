// Stand-in for DeviceChangeNotify (USB device arrival/removal, read from Windows WM_DEVICECHANGE messages),
// which can't be had: no such messages arrive here, so neither event is raised.
using System;

namespace DeviceChangeNotify
{
    public class DeviceNotify
    {
        public event EventHandler DeviceConnect;
        public event EventHandler DeviceDisconnect;

        protected virtual void OnDeviceConnect() { DeviceConnect?.Invoke(this, EventArgs.Empty); }
        protected virtual void OnDeviceDisconnect() { DeviceDisconnect?.Invoke(this, EventArgs.Empty); }
    }
}
