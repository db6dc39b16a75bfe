/*
 * An OfficeButton subclass with no members of its own, only a different designer attribute.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using OBLEVIO;
namespace OBLEVIO
{
	[Designer(typeof(MyDesigner))]
	public class LockedOfficeButton : OfficeButton
	{
	}
}
