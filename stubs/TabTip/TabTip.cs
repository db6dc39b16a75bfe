// Stand-in for TabTip.exe, the on-screen keyboard of Windows (not to be had on Linux): a plain window
// in its place that types nothing and stays open until it is closed.
using System;
using System.Windows.Forms;

namespace TabTip
{
    internal static class Program
    {
        [STAThread]
        private static void Main()
        {
            Form keyboard = new Form();
            keyboard.Text = "TabTip";
            keyboard.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            keyboard.Controls.Add(new Label { Text = "On-screen keyboard (stand-in)", Dock = DockStyle.Fill, TextAlign = System.Drawing.ContentAlignment.MiddleCenter });
            Application.Run(keyboard);
        }
    }
}
