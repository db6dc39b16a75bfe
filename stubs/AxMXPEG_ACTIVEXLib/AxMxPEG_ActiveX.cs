// Stand-in for the Mobotix MxPEG ActiveX viewer (AxMXPEG_ACTIVEXLib.AxMxPEG_ActiveX), which can't be had:
// there is no ActiveX here. It keeps the settings the program gives it and shows nothing.
using System;
using System.Windows.Forms;

namespace AxMXPEG_ACTIVEXLib
{
    public class AxMxPEG_ActiveX : AxHost
    {
        public AxMxPEG_ActiveX() : base("{00000000-0000-0000-0000-000000000000}") { }

        /// <summary>Host name or address of the camera.</summary>
        public string IP { get; set; }

        /// <summary>How the picture is scaled ("Fit", ...).</summary>
        public string ScaleImage { get; set; }

        // No ActiveX control can be made here: the window stays without one.
        protected override void CreateHandle() { }

        // Mono's AxHost refuses to be shown or hidden (no ActiveX): the window shows nothing either way.
        protected override void SetVisibleCore(bool value) { }

        // Mono's AxHost throws on the mnemonics of every key typed in the form: it has none, as a plain control.
        protected override bool ProcessMnemonic(char charCode) { return false; }
    }
}
