/*
 * Event signature for text notifications, used by the logger and device events, carrying one
 * read-only string in its arguments.
 */
using System;

namespace OBLEVIO
{
    public delegate void StringEventHandler(object sender, StringEventArgs args);

    /// <summary>
    /// Provides String Based I/O
    /// </summary>
    public class StringEventArgs : EventArgs
    {
        private string value;

        public StringEventArgs(string value)
        {
            this.value = value;
        }

        public string Value
        {
            get { return value; }
        }

    }
}
