/*
 * Provides an owner-drawn combo box that draws each list entry itself, optionally with a small
 * picture before the text, and changes its background when it gains focus or is disabled. WndProc
 * watches window messages: focus messages set pFocused and invalidate, and after each paint
 * message Repaint calls MaleBild, which writes the matching color straight into the base
 * BackColor. The color the user assigned is kept in pTempColor through the BackColor override so
 * it can be restored afterwards. List entries go through OnDrawItem, which gets colors from
 * GetRectColor and fills the background with ClearRect.
 */
using System;
using Microsoft.VisualBasic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace OBLEVIO
{
	[global::System.Drawing.ToolboxBitmap(@"D:\_Projekte\LogControl_2006\Code\Komponenten\fbComboBox\fbComboBox.ico")]
	[ToolboxItem(true)]
	public class fbComboBox : ComboBox
	{

		#region "Declarations"

		private Font pFont = new System.Drawing.Font("Arial", 9f);
		/// <summary>
		/// Set and cleared by the focus messages in WndProc; MaleBild gives it priority over the
		/// disabled state.
		/// </summary>
		private bool pFocused = false;
		private System.Drawing.Color pFocusFillColor = System.Drawing.SystemColors.Window;
		/// <summary>
		/// Last color assigned through the BackColor property; MaleBild overwrites base.BackColor
		/// directly, so this copy is what brings the normal color back.
		/// </summary>
		private System.Drawing.Color pTempColor = System.Drawing.SystemColors.Window;
		/// <summary>
		/// Color passed to MakeTransparent on each item bitmap before it is drawn.
		/// </summary>
		private System.Drawing.Color _TransparencyKey;

		/// <summary>
		/// List entry pairing any object with an optional bitmap; OnDrawItem recognizes it only by
		/// exact type and draws the bitmap left of the text.
		/// </summary>
		public struct TImgItem
		{
			public object Item;
			public System.Drawing.Bitmap Image;

			public override string ToString()
			{
				// The shown text comes from Item, so an entry whose Item is null throws
				// NullReferenceException when drawn.
				return Item.ToString();
			}
		}

		#endregion

		#region "Control Specific"

		private System.ComponentModel.IContainer components;

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}

		public fbComboBox()
		{
			// OwnerDrawFixed makes the control call OnDrawItem for each entry and use the single
			// ItemHeight for all rows.
			this.InitializeComponent();
			//Wichtig: Ownerdraw - muss immer gesetzt werden
			this.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;

		}

		#endregion

		/// <summary>
		/// Chooses the background by precedence: focus color first, then the system Control color
		/// when disabled, otherwise the stored user color.
		/// </summary>
		private void MaleBild(System.Drawing.Graphics g)
		{

			//Das programm wechselt zwischen Control, LOG und INT betreib
			//und eine simple aktualisierung war nicht moeglich
			//darum der "neue" - "alte" weg

			if (pFocused) {
				base.BackColor = pFocusFillColor;
			} else if (!this.Enabled) {
				base.BackColor = System.Drawing.SystemColors.Control;
			} else {
				base.BackColor = pTempColor;
			}
		}

		/// <summary>
		/// Runs after every message 15 the base class handles, so the background choice is
		/// reapplied after each native paint.
		/// </summary>
		private void Repaint()
		{
			System.Drawing.Graphics g;

			g = System.Drawing.Graphics.FromHwnd(this.Handle);
			MaleBild(g);
			g.Dispose();

		}



		//==========================================================================================


		protected override void WndProc(ref System.Windows.Forms.Message m)
		{
			base.WndProc(ref m);

			// The base handler always runs first; the cases below only add work after it.
			switch (m.Msg) {
				//-----------------------
				case 15:
					Repaint();
					break;
				//--------------
				case 277:
				case 276:
					this.Invalidate();
					break;
				//------
				case 7:
					// Focus changes flip the flag and invalidate so the next paint applies the
					// matching background.
					pFocused = true;
					this.Invalidate();
					break;
				//------
				case 8:
					pFocused = false;
					this.Invalidate();
					break;
			}

		}

		/// <summary>
		/// Because the base method is not called, MeasureItem handlers on this control are never
		/// raised.
		/// </summary>
		protected override void OnMeasureItem(System.Windows.Forms.MeasureItemEventArgs e)
		{
			//OwnerDrawFixed uses the "itemheight" value while owner drawn variable picks the height of each item through measureitem event.
			//the following stub is to satisfy these query

		}

		protected override void OnDrawItem(System.Windows.Forms.DrawItemEventArgs e)
		{

			// An empty list draws nothing; with entries, an index of -1 still clears the row and
			// draws an empty string.
			if (Items.Count > 0) {
				//-------------------- Rahmen ----------------------------------
				System.Drawing.Rectangle rr = e.Bounds;
				System.Drawing.Rectangle r = new System.Drawing.Rectangle(rr.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height);
				// Without a picture the text area starts at the row's left edge and is one
				// ItemHeight tall.
				System.Drawing.Rectangle tRect = new System.Drawing.Rectangle(r.X, r.Y, r.Width, this.ItemHeight);
				//-------------------- Text ----------------------------------    
				string S = "";

				//Hat das Item schon Inhalt? (In der IDE wird ein leeres Item erstellt)
				if ((e.Index >= 0)) {
					S = Items[e.Index].ToString();
					//---------------------- ist das Item ein Objekt? ---------------------------------
					if (Items[e.Index].GetType().Equals(typeof(TImgItem))) {
						object tmpObj = Items[e.Index];
						TImgItem ItemObj = default(TImgItem);
						if (tmpObj == null) {
							ItemObj = default(TImgItem);
						} else {
							ItemObj = (TImgItem)tmpObj;
						}
						//---------------------- ist ein Bild vorhanden? ----------------------------------
						if (ItemObj.Image != null) {
							//-------------------- Bild Parameter ----------------------------------
							int height_left = r.X + this.ItemHeight + 2;
							// The text moves right past a picture slot: with X 0 and ItemHeight 16
							// it starts at 18 and is the row width minus 18 wide.
							int height_top = r.Y;
							//Label+Txt
							tRect = new System.Drawing.Rectangle(height_left, height_top, r.Width - height_left, r.Height);
							//-------------------- Bild ----------------------------------
							System.Drawing.Rectangle RectDest = new System.Drawing.Rectangle(0, 0, ItemObj.Image.Width, ItemObj.Image.Height);
							// The whole bitmap is scaled into a box at most ItemHeight square,
							// offset 1 pixel; a smaller side keeps its size and is centered.
							// ItemHeight 16, a 10x20 bitmap and row Y 32 give left 4, width 10,
							// top 33, height 16.
							int left = e.Bounds.X + 1;
							int width = this.ItemHeight;
							int height = this.ItemHeight;
							if (ItemObj.Image.Width < this.ItemHeight) {
								left = left + (this.ItemHeight - ItemObj.Image.Width) / 2;
								width = ItemObj.Image.Width;
							}
							int top = e.Bounds.Y + 1;
							if (ItemObj.Image.Height < this.ItemHeight) {
								top = top + (this.ItemHeight - ItemObj.Image.Height) / 2;
								height = ItemObj.Image.Height;
							}
							System.Drawing.Rectangle RectSrc = new System.Drawing.Rectangle(left, top, width, height);
							if (this._TransparencyKey != null) {
								// MakeTransparent changes the stored bitmap itself, so the effect
								// remains for later draws.
								ItemObj.Image.MakeTransparent(this._TransparencyKey);
							}
							// DrawImage takes the destination first, so RectSrc is where the
							// picture lands and RectDest is the full bitmap.
							e.Graphics.DrawImage(ItemObj.Image, RectSrc, RectDest, GraphicsUnit.Pixel);
						}
					}

				}
				//---------------------- Farben ---------------------------------
				bool DrawFocusRect = false;
				System.Drawing.Color cl_Text = default(System.Drawing.Color);
				System.Drawing.Color cl_Back = default(System.Drawing.Color);
				// All three outputs are set on every path.
				GetRectColor(e.State, ref DrawFocusRect, ref cl_Text, ref cl_Back);
				//-------------------- Hintergrund ----------------------------------
				ClearRect(e.Graphics, tRect, cl_Back);
				if (DrawFocusRect) {
					ControlPaint.DrawFocusRectangle(e.Graphics, tRect);
				}
				//-------------------- Text ----------------------------------    
				System.Drawing.SolidBrush myBrushFont = new System.Drawing.SolidBrush(cl_Text);
				int left_t = tRect.X;
				// Centers the text vertically, rounding down: row height 16 and FontHeight 13 give
				// an offset of 1; a taller font gives a negative offset, e.g. floor(-1.5) = -2.
				// checked raises OverflowException on int overflow.
				int top_t = checked(tRect.Y + (int)Math.Round(Math.Floor((tRect.Height - this.FontHeight) / 2d)));

				e.Graphics.DrawString(S, e.Font, myBrushFont, left_t, top_t);
				myBrushFont.Dispose();
			}

		}

		private void ClearRect(System.Drawing.Graphics g, System.Drawing.Rectangle rect, System.Drawing.Color farbe)
		{
			System.Drawing.SolidBrush myBrush = new System.Drawing.SolidBrush(farbe);
			g.FillRectangle(myBrush, rect);
			myBrush.Dispose();
		}

		/// <summary>
		/// Selection with focus wins over everything, then selection without focus, then the
		/// disabled state, then the normal colors.
		/// </summary>
		private void GetRectColor(System.Windows.Forms.DrawItemState State, ref bool DrawFocusRect, ref System.Drawing.Color cl_Text, ref System.Drawing.Color cl_Back)
		{
			//-----------------------------------------
			if (((State & System.Windows.Forms.DrawItemState.Selected) == System.Windows.Forms.DrawItemState.Selected) & this.Focused) {
				cl_Back = System.Drawing.SystemColors.Highlight;
				cl_Text = System.Drawing.SystemColors.HighlightText;
				DrawFocusRect = true;
			//-----------------------------------------
			} else if (((State & System.Windows.Forms.DrawItemState.Selected) == System.Windows.Forms.DrawItemState.Selected) & (this.Focused == false)) {
				// Selected but unfocused rows keep the control's own colors yet still get the
				// focus rectangle.
				cl_Back = this.BackColor;
				cl_Text = this.ForeColor;
				DrawFocusRect = true;
			} else if (this.Enabled == false) {
				cl_Back = System.Drawing.SystemColors.Control;
				cl_Text = System.Drawing.SystemColors.GrayText;
				DrawFocusRect = false;
			//-----------------------------------------
			} else {
				cl_Back = this.BackColor;
				cl_Text = this.ForeColor;
				DrawFocusRect = false;
			}
		}

		protected override void OnResize(EventArgs e)
		{
			// Refresh repaints at once, so MaleBild's color is reapplied right after a size
			// change.
			base.OnResize(e);
			//Erzwingt die Redefinition des region Parameters
			//Tritt nach verändern der Groesse auf, sonst wird unter Umständen
			//ein geaenderter "leerer" Bereich noch Interaktiv angegeben
			this.Refresh();
		}

		/// <summary>
		/// The base method is not called, so Paint handlers on this control are not raised; only
		/// the background color is chosen here.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe)
		{
			MaleBild(pe.Graphics);
		}

		protected override void Dispose(bool disposing)
		{
			base.Dispose(disposing);
		}

		#region "Properties"

		[Description("Hintergrundfarbe wenn Control den Focus hat")]
		public System.Drawing.Color FocusFillColor
		{
			get
			{
				return pFocusFillColor;
			}
			set
			{
				// Invalidating makes a focused control show the new color on its next paint.
				if ((value != null)) {
					pFocusFillColor = value;
					this.Invalidate();
				}
			}
		}

		public override System.Drawing.Color BackColor
		{
			get
			{
				return base.BackColor;
			}
			set
			{
				if ((value != null)) {
					// Keeping a copy lets MaleBild restore this color after focus or disabled
					// colors have overwritten base.BackColor.
					pTempColor = value;
					base.BackColor = value;
				}
			}
		}

		public System.Drawing.Color TransparencyKey
		{
			get
			{
				return this._TransparencyKey;
			}
			set
			{
				this._TransparencyKey = value;
			}
		}

		#endregion
	}
}
