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
		/// <summary>
		/// Fills the 11 x 11 glyph masks (1 = painted), row by row: an arrow up, and the same arrow
		/// under a bar for the first entry; the other directions are the same masks turned.
		/// </summary>
		static Edges()
		{
			Sz = new Size(11, 11);
			EdgeUp = Arrow(3, false);
			EdgeUpFirst = Arrow(4, true);
			EdgeDown = Flip(EdgeUp);
			EdgeDownLast = Flip(EdgeUpFirst);
			EdgeLeft = Transpose(EdgeUp);
			EdgeLeftFirst = Transpose(EdgeUpFirst);
			EdgeRight = Transpose(EdgeDown);
			EdgeRightLast = Transpose(EdgeDownLast);
		}

		public Edges()
		{
		}

		// A triangle of five rows with its tip at row Top, and a bar two rows above it.
		private static int[] Arrow(int Top, bool Bar)
		{
			int[] e = new int[Sz.Width * Sz.Height];
			for (int r = 0; r < 5; r++)
				for (int x = 5 - r; x <= 5 + r; x++)
					e[(Top + r) * Sz.Width + x] = 1;
			if (Bar)
				for (int x = 1; x <= 9; x++)
					e[(Top - 2) * Sz.Width + x] = 1;
			return e;
		}

		// Upside down.
		private static int[] Flip(int[] Edge)
		{
			int[] e = new int[Edge.Length];
			for (int y = 0; y < Sz.Height; y++)
				for (int x = 0; x < Sz.Width; x++)
					e[y * Sz.Width + x] = Edge[(Sz.Height - 1 - y) * Sz.Width + x];
			return e;
		}

		// Rows become columns, so up turns left and down turns right.
		private static int[] Transpose(int[] Edge)
		{
			int[] e = new int[Edge.Length];
			for (int y = 0; y < Sz.Height; y++)
				for (int x = 0; x < Sz.Width; x++)
					e[y * Sz.Width + x] = Edge[x * Sz.Width + y];
			return e;
		}
	}
}
