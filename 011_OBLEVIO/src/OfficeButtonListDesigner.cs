/*
 * Design-time designer for OfficeButtonList that paints a dashed outline when the list has no
 * border of its own, so its bounds stay visible on the design surface.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace OBLEVIO
{
	internal class OfficeButtonListDesigner : ScrollableControlDesigner
	{
		
		// Methods
		public OfficeButtonListDesigner() : base()
		{
		}
		
		private void DrawBorder(Graphics graphics)
		{
			Color color1;
			Control control1 = base.Control;
			Rectangle rectangle1 = control1.ClientRectangle;
			 // Lightens a dark back color and darkens a light one so the dashes contrast with the
			 // fill.
			 if (control1.BackColor.GetBrightness() < 0.5)
			{
				color1 = ControlPaint.Light(control1.BackColor);
			}
			else
			{
				color1 = ControlPaint.Dark(control1.BackColor);
			}
			Pen pen1 = new Pen(color1);
			pen1.DashStyle = DashStyle.Dash;
			 // Shrinks by one pixel because DrawRectangle covers width plus one, which would put
			 // the right and bottom edges outside the client area.
			 rectangle1.Width = rectangle1.Width - 1;
			 rectangle1.Height = rectangle1.Height - 1;
			graphics.DrawRectangle(pen1, rectangle1);
			 pen1.Dispose();
		}

		protected override void OnPaintAdornments(PaintEventArgs pe)
		{
			OfficeButtonList list1;
			list1 = (OfficeButtonList)this.Component;
			if (list1.BorderStyle == BorderStyle.None)
			{
				this.DrawBorder(pe.Graphics);
			}
			base.OnPaintAdornments(pe);
		}
	}
}
