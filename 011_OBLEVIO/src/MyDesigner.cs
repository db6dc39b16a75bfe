/*
 * Design-time designer that forces a component's Locked property to true each time properties are
 * filtered, and shows a message box when no Locked property exists.
 */
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace OBLEVIO
{
	public class MyDesigner : ControlDesigner
	{
		
		// Methods
		public MyDesigner() : base()
		{
		}
		
		protected override void PreFilterProperties(IDictionary properties)
		{
			base.PreFilterProperties(properties);
			PropertyDescriptor prop = (PropertyDescriptor)properties["Locked"];
			if (!Information.IsNothing(prop))
			{
				// Writes only when the current value is false.
				if (!Conversions.ToBoolean(prop.GetValue(this.Component)))
				{
					prop.SetValue(this.Component, true);
				}
			}
			else
			{
				Microsoft.VisualBasic.Interaction.MsgBox("Property \'Locked\' not found", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, null);
			}
		}
	}
}
