using System.Drawing;

namespace OBLEVIO
{
	internal class Edges
	{
		// Fields
		internal static readonly Size Sz;
		/// <summary>
		/// These fields are static readonly, so they can be assigned only by a static initializer
		/// or a static constructor.
		/// </summary>
		internal static readonly int[] EdgeUpFirst;
		internal static readonly int[] EdgeUp;
		internal static readonly int[] EdgeLeftFirst;
		internal static readonly int[] EdgeLeft;
		internal static readonly int[] EdgeRightLast;
		internal static readonly int[] EdgeRight;
		internal static readonly int[] EdgeDownLast;
		internal static readonly int[] EdgeDown;
		
		// Methods
		public Edges()
		{
		}
	}
}
