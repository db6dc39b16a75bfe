namespace OBLEVIO
{
	public class ColorComboBox : System.Windows.Forms.ComboBox
	{
		private System.ComponentModel.IContainer components;
		
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
		}
		
		/// <summary>
		/// With OwnerDrawFixed every row shares one ItemHeight and is painted only by OnDrawItem
		/// below.
		/// </summary>
		public ColorComboBox() : base()
		{
			
			//This call is required by the Windows Form Designer.
			InitializeComponent();
			
			// Set the DrawMode to OwnerDrawFixed and handle the event
			
			DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
		}
		/// <summary>
		/// Index is -1 when the edit portion is drawn with no selection, so nothing is painted in
		/// that case.
		/// </summary>
		protected override void OnDrawItem(System.Windows.Forms.DrawItemEventArgs e)
		{
			
			// Check if we have > 0 items and the index is >= 0
			if ((Items.Count > 0 & e.Index >= 0))
			{
				// Get the strings to be displayed in the combobox later
				var S = Items[e.Index].ToString();
				// Every entry must be a TColorObj; any other item type throws an
				// InvalidCastException when this row is painted.
				var C = ((TColorObj) Items[e.Index]).Color;
				
				// A new brush is created on every paint and is not disposed here.
				System.Drawing.Brush Brsh;
				
				// Check if this item is selected
				if (((e.State & System.Windows.Forms.DrawItemState.Selected) == System.Windows.Forms.DrawItemState.Selected) & Focused)
				{
					// Fill the background
					e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Highlight, e.Bounds);
					
					// Set the brush
					Brsh = new System.Drawing.SolidBrush(System.Drawing.SystemColors.HighlightText);
					
					// Draw the rectangle around it
					System.Windows.Forms.ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds);
				}
				else if ((e.State & System.Windows.Forms.DrawItemState.Selected) == System.Windows.Forms.DrawItemState.Selected & Focused == false)
				{
					// Fill the background
					e.Graphics.FillRectangle(new System.Drawing.SolidBrush(BackColor), e.Bounds);
					
					// Set the brush
					Brsh = new System.Drawing.SolidBrush(C);
					
					// Draw the rectangle around it
					System.Windows.Forms.ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds);
				}
				else
				{
					// Fill the background
					e.Graphics.FillRectangle(new System.Drawing.SolidBrush(BackColor), e.Bounds);
					
					// Set the brush
					Brsh = new System.Drawing.SolidBrush(C);
				}
				
				// Draw the text
				e.Graphics.DrawString(Items[e.Index].ToString(), e.Font, Brsh, e.Bounds.X, e.Bounds.Y);
			}
		}
		
		/// <summary>
		/// Pairs a display value with the colour used for its text.
		/// </summary>
		public class TColorObj
		{
			public object Item;
			public System.Drawing.Color Color;
			public TColorObj()
			{
			}
			
			// This function is implemented so that combobox only displays the value and not the type
			// in its list box
			
      public override string ToString()
			{
				// A null Item shows as an empty row rather than throwing.
				return Microsoft.VisualBasic.Information.IsNothing(Item) ? "" : Item.ToString();
			}
		}
	}
	
	
}
