/*
 * Declares init/uninit calls and events for added devices and info text.
 */
using System;

namespace OBLEVIO
{
    public interface IGoFree
    {
        void init();
        void uninit();
        // Add Camera to goFree
        event EventHandler GoFreeDeviceAdded;
		event StringEventHandler AddInfo;
    }
}
