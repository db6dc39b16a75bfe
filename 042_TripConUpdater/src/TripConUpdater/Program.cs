/*
 * Sets UpdateStuff.InstallBeta for any '-installbeta' argument, ignoring case, before the form
 * exists, since CompareVersions reads that flag; then runs the updater form.
 */
using System;
using System.Windows.Forms;

namespace TripConUpdater
{
	internal static class Program
	{
		[STAThread]
		private static void Main(string[] args)
		{
			string[] array = args;
			foreach (string text in array)
			{
				if (text.ToLower() == "-installbeta")
				{
					UpdateStuff.InstallBeta = true;
				}
			}
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(defaultValue: false);
			Application.Run(new Form1());
		}
	}
}
