/*
 * Defers closing. The first close request is cancelled and a timer calls Close again on its first
 * tick; the flag, now set, then lets that second request through.
 */
using System;
using System.Windows.Forms;

namespace OBLEVIO
{
	public class DelayedClosingForm: Form
	{
		public bool disposing;
		protected override void OnFormClosing(FormClosingEventArgs e)
		{
			base.OnFormClosing(e);
						
			if(disposing)return;
			e.Cancel = true;
			Timer tmr=new Timer();
			tmr.Tick += new EventHandler(Tmr_Tick);
			tmr.Start();
			disposing=true;
		}

		private void Tmr_Tick(object sender, EventArgs e)
		{
			Timer tmr=(Timer)sender;
			tmr.Stop();			
			Close();
		}
	}
}
