using Microsoft.VisualBasic.ApplicationServices;

namespace OBLEVIO.My
{
	partial class MyApplication
	{
	}

}
