/*
 * A Windows Forms control that OnPaint draws as an Office-style button, acting as a push, toggle
 * or radio button depending on ButtonStyle. Mouse, Space-key and focus handlers set the hover flag
 * pMouseOver and the Pressed property, then repaint. OnPaint reads those flags together with
 * Enabled to choose gradient and border colors. Setting Pressed to true raises OB_Pressed, and its
 * first handler, CheckPressed, releases sibling buttons when the style is radio. The caption is
 * either Text or, for a non-Custom TextTemplate, a pattern from Edges written pixel by pixel into
 * the offscreen bitmap.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using OBLEVIO.My;
using OBLEVIO;
using Microsoft.VisualBasic;
namespace OBLEVIO
{
	//Office-like-Button
	[DefaultEvent("OB_Pressed")]
	public class OfficeButton : Control
	{

		/// <summary>
		/// OnPaint only consults the custom border color when the button is idle (not hovered and
		/// not pressed) or disabled.
		/// </summary>
		private bool _UseCustomBorderColor;
		private Color _CustomBorderColor;

		public bool UseCustomBorderColor {
			get { return _UseCustomBorderColor; }
			set {
				if (UseCustomBorderColor != value) {
					_UseCustomBorderColor = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Repaints only while the custom color is in use, since otherwise it has no visible
		/// effect.
		/// </summary>
		public Color CustomBorderColor {
			get { return _CustomBorderColor; }
			set {
				if (CustomBorderColor != value) {
					_CustomBorderColor = value;

					if (this.UseCustomBorderColor) {
						this.Invalidate();
					}
				}
			}
		}

		public delegate void OB_PressedEventHandler(object sender, OfficeButtonEventArgs e);

		public delegate void OB_VisibleChangedEventHandler(object sender, OfficeButtonEventArgs e);

		/// <summary>
		/// CheckPressed is subscribed here, before any outside handler, so it runs first each time
		/// OB_Pressed fires.
		/// </summary>
		public OfficeButton()
		{
			OB_Pressed += CheckPressed;
		}

		private System.ComponentModel.IContainer components;

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}

		private OB_PressedEventHandler OB_PressedEvent;

		public event OB_PressedEventHandler OB_Pressed {
			add {
				OB_PressedEvent = (OB_PressedEventHandler)System.Delegate.Combine(OB_PressedEvent, value);
			}
			remove {
				OB_PressedEvent = (OB_PressedEventHandler)System.Delegate.Remove(OB_PressedEvent, value);
			}
		}

		private OB_VisibleChangedEventHandler OB_VisibleChangedEvent;

		public event OB_VisibleChangedEventHandler OB_VisibleChanged {
			add {
				OB_VisibleChangedEvent = (OB_VisibleChangedEventHandler)System.Delegate.Combine(OB_VisibleChangedEvent, value);
			}
			remove {
				OB_VisibleChangedEvent = (OB_VisibleChangedEventHandler)System.Delegate.Remove(OB_VisibleChangedEvent, value);
			}
		}

		/// <summary>
		/// Aliases share values, so Rectangle and MultiStateButton compare equal to RadioButton and
		/// get radio behaviour, and OfficeXP behaves as PushButton.
		/// </summary>
		public enum eStyle
		{
			PushButton = 0,
			ToggleButton = 1,
			RadioButton = 2,
			// Further names, as TripCon's forms set them: the buttons of an OfficeButtonList
			// (which makes every button a radio button) and the free add/remove buttons.
			Rectangle = RadioButton,
			MultiStateButton = RadioButton,
			OfficeXP = PushButton
		}

		/// <summary>
		/// Every value other than Custom draws an arrow pattern from Edges instead of Text; the
		/// aliases map onto these same values.
		/// </summary>
		public enum eTextTemplate
		{
			Custom = 0,
			FirstUp = 1,
			FirstLeft = 2,
			PrevUp = 3,
			PrevLeft = 4,
			NextDown = 5,
			NextRight = 6,
			LastDown = 7,
			LastRight = 8,
			// Further names, as TripCon's forms set them: the arrows of a vertical list and the
			// text templates (the add and remove buttons get their caption as Text).
			Erstes = FirstUp,
			Vorheriges = PrevUp,
			Nächstes = NextDown,
			Letztes = LastDown,
			standard = Custom,
			Come = Custom,
			Minus = Custom
		}

		eStyle pStyle;
		Bitmap pImage;
		/// <summary>
		/// Also set on focus, so a focused button is drawn like a hovered one; CheckPressed clears
		/// it on sibling buttons.
		/// </summary>
		protected bool pMouseOver;
		bool pPressed;

		/// <summary>
		/// Only its size is used, giving the 25 by 25 DefaultSize.
		/// </summary>
		Rectangle pDefaultRect = new Rectangle(0, 0, 25, 25);
		ContentAlignment pTextAlign = ContentAlignment.MiddleCenter;
		ContentAlignment pImageAlign = ContentAlignment.BottomCenter;
		Color pForeColorDisabled = Color.Gray;
		eTextTemplate pTextTemplate;
		/// <summary>
		/// Pixels of this color in Image are made transparent before each draw.
		/// </summary>
		Color _TransparencyKey = Color.Magenta;

		/// <summary>
		/// Paints a centered Edges.Sz pattern into bmp, setting each pixel whose Edge entry is
		/// positive to opaque cl and leaving other pixels untouched. Bitmaps smaller than the
		/// pattern are left as they are.
		/// </summary>
		private void DrawEdge(Bitmap bmp, int[] Edge, Color cl)
		{
			if (bmp != null) {
				if (bmp.Width >= Edges.Sz.Width && bmp.Height >= Edges.Sz.Height) {
					// Centers the pattern; for example, a 25-wide bitmap and a 9-wide pattern give
					// StartX 8 and StopX 16.
					int StartX = Convert.ToInt32((bmp.Width - Edges.Sz.Width) / 2);
					int StopX = StartX + Edges.Sz.Width - 1;
					int StartY = Convert.ToInt32((bmp.Height - Edges.Sz.Height) / 2);
					int StopY = StartY + Edges.Sz.Height - 1;

					int BMPW;
					int BMPH;

					BMPW = bmp.Width;
					BMPH = bmp.Height;

					// Asking for 32bpp ARGB gives 4 bytes per pixel; rows are Stride bytes apart,
					// which may include padding, so row offsets use Stride and not Width*4.
					BitmapData bmpData = bmp.LockBits(new Rectangle(0, 0, BMPW, BMPH), System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
					int bytePerLine = bmpData.Stride;
					int bytes = bytePerLine * bmpData.Height;
					byte[] rgbValues = new byte[bytes];

					System.Runtime.InteropServices.Marshal.Copy(bmpData.Scan0, rgbValues, 0, bytes);

					int index = 0;

					int lk, p, aa, bb, cc;

					for (var k = 0; k < BMPH; k++) {
						lk = bytePerLine * k;
						for (var i = 0; i < BMPW; i++) {
							// Bytes are in blue, green, red, alpha order: p is blue, bb green, cc
							// red and aa alpha.
							p = lk + i * 4;
							//BGRA
							bb = p + 1;
							cc = p + 2;
							aa = p + 3;

							// Index only advances inside the pattern area, so Edge is read row by
							// row and needs at least Sz.Width*Sz.Height entries.
							if (i >= StartX & i <= StopX & k >= StartY & k <= StopY) {
								if (Edge[index] > 0) {
									rgbValues[aa] = 255;
									rgbValues[cc] = cl.R;
									rgbValues[bb] = cl.G;
									rgbValues[p] = cl.B;
								}

								index = index + 1;
							}
						}
					}

					System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, bmpData.Scan0, bytes);

					bmp.UnlockBits(bmpData);
				}
			}
		}

		//onPaint Event
		protected override void OnPaint(PaintEventArgs e)
		{
			// Border color by state: hover uses the highlight borders (pressed or selected),
			// pressed without hover uses the pressed border, and otherwise the custom color if
			// enabled, else the selected-highlight color.
			Pen p;
			Color cFore;

			if (Enabled) {
				cFore = ForeColor;

				if (pMouseOver) {
					if (pPressed) {
						p = new Pen(ProfessionalColors.ButtonPressedHighlightBorder, 1f);
					} else {
						p = new Pen(ProfessionalColors.ButtonSelectedHighlightBorder, 1f);
					}
				} else if (pPressed) {
					p = new Pen(ProfessionalColors.ButtonPressedBorder, 1f);
				} else {
					if (this.UseCustomBorderColor) {
						p = new Pen(this.CustomBorderColor, 1f);
					} else {
						p = new Pen(ProfessionalColors.ButtonSelectedHighlightBorder, 1f);
					}
				}
			} else {
				if (UseCustomBorderColor) {
					p = new Pen(this.CustomBorderColor, 1f);
				} else {
					p = new Pen(ProfessionalColors.ButtonSelectedHighlightBorder, 1f);
				}
				cFore = pForeColorDisabled;
			}

			// Everything is drawn into an offscreen bitmap first and copied to the screen in a
			// single call at the end.
			Bitmap bmp = new Bitmap(this.Width, this.Height);
			Graphics g = Graphics.FromImage(bmp);

			Rectangle rect = new Rectangle(0, 0, this.Width, this.Height);

			FillButtonRect(g);

			//Border
			rect.Width = rect.Width - 1;
			// Shrinks the rectangle by one pixel because a rectangle outline covers Width+1
			// pixels, which would put the right and bottom edges outside the bitmap.
			rect.Height = rect.Height - 1;

			DrawButtonRect(g, p, rect);
			p.Dispose();

			//Image

			int xx = 5;
			// tw is the width reserved left of the text for a left-aligned image; it stays 0 for
			// the other alignments.
			int tw = 0;

			float x;
			float y;

			if (!((object)pImage == null)) {
				int w = this.Width;
				int h = this.Height;

				int W;
				int H;

				// W and H are the free space around the image; for example, a 25-pixel button with
				// a 16-pixel image gives W 9, so BottomCenter uses x 4.5.
				W = w - pImage.Size.Width;
				H = h - pImage.Size.Height;

				switch (ImageAlign) {
					case ContentAlignment.BottomCenter:
						x = (float)(W / 2.0);
						y = (float)(H - (H / 4.0));
						break;
					case ContentAlignment.BottomLeft:
						x = (float)(W / 4.0);
						y = (float)(H - (H / 4.0));

						// With a 16-wide image, BottomLeft and TopLeft reserve 21 pixels and
						// MiddleLeft reserves 26, which the left-aligned text cases below use as
						// x.
						tw = (pImage.Width + xx);

						break;
					case ContentAlignment.BottomRight:
						x = (float)(W - (W / 4.0));
						y = (float)(H - (H / 4.0));
						break;
					case ContentAlignment.MiddleLeft:
						x = xx;
						y = (float)(H / 2.0) + 1;

						tw = (pImage.Width + 2 * xx);

						break;
					case ContentAlignment.MiddleRight:
						x = (W - 6);
						y = (float)(H / 2.0);
						break;
					case ContentAlignment.TopCenter:
						x = (float)(W / 2.0);
						y = (float)(H / 4.0);
						break;
					case ContentAlignment.TopLeft:
						x = (float)(W / 4.0);
						y = (float)(H / 4.0);

						tw = (pImage.Width + xx);

						break;
					case ContentAlignment.TopRight:
						x = (float)(W - (W / 4.0));
						y = (float)(H / 4.0);
						break;
					default:
						x = (float)(W / 2.0);
						y = (float)(H / 2.0);
						break;
				}

				// Alters the assigned Bitmap itself, on every paint.
				pImage.MakeTransparent(_TransparencyKey);

				if (Enabled) {
					g.DrawImage(pImage, x, y);
				} else {
					// Rounds the position to int; in a checked context a value out of int range
					// throws OverflowException.
					checked {
						ControlPaint.DrawImageDisabled(g, pImage, (int)Math.Round((double)x), (int)Math.Round((double)y), Color.Transparent);
					}
				}
			}

			//Text
			StringFormat sf = new StringFormat();
			// Centered on both axes, the text is centered on the point (x, y); only MiddleLeft
			// switches to Near, so the text starts at tw.
			sf.Alignment = StringAlignment.Center;
			sf.LineAlignment = StringAlignment.Center;

			switch (TextAlign) {
				case ContentAlignment.BottomCenter:
					// Centers the text in the width left over after tw; for example, Width 100 and
					// tw 21 give x 60.5.
					x = (float)tw + (float)((Width - tw) / 2.0);
					y = (float)(Height - (Height / 4.0));
					break;
				case ContentAlignment.BottomLeft:
					x = tw;
					y = (float)(Height - (Height / 4.0));
					break;
				case ContentAlignment.BottomRight:
					x = (float)(Width - (Width / 4.0));
					y = (float)(Height - (Height / 4.0));
					break;
				case ContentAlignment.MiddleLeft:
					x = tw;
					y = (float)(Height / 2.0);
					sf.Alignment = StringAlignment.Near;
					break;
				case ContentAlignment.MiddleRight:
					x = (float)(Width - (Width / 4.0));
					y = (float)(Height / 2.0);
					break;
				case ContentAlignment.TopCenter:
					x = tw + (float)((Width - tw) / 2.0);
					y = (float)(Height / 4.0);
					break;
				case ContentAlignment.TopLeft:
					x = tw;
					y = (float)(Height / 4.0);
					break;
				case ContentAlignment.TopRight:
					x = (float)(Width - (Width / 4.0));
					y = (float)(Height / 4.0);
					break;
				default:
					x = (float)(Width / 2.0);
					y = (float)(Height / 2.0);
					break;
			}

			// Draws the caption into bmp; in the Custom case it also disposes sf.
			this.MaleText(bmp, new PointF(x, y), cFore, sf);

			//Disaplay image and text
			e.Graphics.DrawImageUnscaled(bmp, 0, 0);
			g.Dispose();
			bmp.Dispose();
		}

		//Paint methods
		private void DrawButtonRect(Graphics g, Pen p, Rectangle rect)
		{
			// A frame in the parent's back color comes first, so the corner pixels that the
			// clipped path skips match the parent background.
			GraphicsPath gp = new GraphicsPath();

			if (Parent != null) {
				Pen pp = new Pen(Parent.BackColor, 1f);
				g.DrawRectangle(pp, rect);
				pp.Dispose();
			}

			// The eight segments trace the border with each corner cut by one pixel, which makes
			// the corners look rounded.
			checked {
				gp.AddLine(rect.X + 1, rect.Y, rect.X + rect.Width - 1, rect.Y);
			}
			checked {
				gp.AddLine(rect.X + rect.Width - 1, rect.Y, rect.X + rect.Width - 1, rect.Y + 1);
			}

			checked {
				gp.AddLine(rect.X + rect.Width, rect.Y + 1, rect.X + rect.Width, rect.Y + rect.Height - 1);
			}
			checked {
				gp.AddLine(rect.X + rect.Width - 1, rect.Y + rect.Height, rect.X + rect.Width - 1, rect.Y + rect.Height - 1);
			}

			checked {
				gp.AddLine(rect.X + rect.Width - 1, rect.Y + rect.Height, rect.X + 1, rect.Y + rect.Height);
			}
			checked {
				gp.AddLine(rect.X + 1, rect.Y + rect.Height, rect.X + 1, rect.Y + rect.Height - 1);
			}

			checked {
				gp.AddLine(rect.X, rect.Y + rect.Height - 1, rect.X, rect.Y + 1);
			}
			checked {
				gp.AddLine(rect.X + 1, rect.Y, rect.X + 1, rect.Y + 1);
			}

			gp.CloseFigure();

			g.DrawPath(p, gp);
			gp.Dispose();
		}

		/// <summary>
		/// Fills the whole control with two vertical gradients that meet with a hard edge at
		/// mid-height. The upper half fades from cGUH to cGBH and the lower half from cGUP to cGBP.
		/// </summary>
		private void FillButtonRect(Graphics g)
		{
			ColorBlend cb;
			LinearGradientBrush lb;
			Color cGUP, cGBP, cGUH, cGBH;

			if (Enabled) {
				if (pMouseOver) {
					if (pPressed) {
						cGUH = Color.FromArgb(229, 244, 252);
						cGBH = Color.FromArgb(196, 229, 246);
						cGUP = Color.FromArgb(152, 209, 239);
						cGBP = Color.FromArgb(104, 179, 219);
					} else {
						cGUH = Color.FromArgb(234, 246, 253);
						cGBH = Color.FromArgb(217, 240, 252);
						cGUP = Color.FromArgb(190, 230, 253);
						cGBP = Color.FromArgb(167, 217, 245);
					}
				} else if (pPressed) {
					cGUH = Color.FromArgb(229, 244, 252);
					cGBH = Color.FromArgb(196, 229, 246);
					cGUP = Color.FromArgb(152, 209, 239);
					cGBP = Color.FromArgb(104, 179, 219);
				} else {
					cGUH = Color.FromArgb(242, 242, 242);
					cGBH = Color.FromArgb(235, 235, 235);
					cGUP = Color.FromArgb(221, 221, 221);
					cGBP = Color.FromArgb(207, 207, 207);
				}

			} else {
				cGUH = SystemColors.InactiveBorder;
				cGBH = SystemColors.Window;
				cGUP = SystemColors.Window;
				cGBP = SystemColors.InactiveBorder;
			}

			Rectangle rect = new Rectangle(0, 0, Width, Height);

			// The two colors given here are replaced by InterpolationColors below.
			lb = new LinearGradientBrush(rect, default(Color), default(Color), LinearGradientMode.Vertical);

			cb = new ColorBlend(4);

			cb.Colors[0] = cGUH;
			cb.Colors[1] = cGBH;
			cb.Colors[2] = cGUP;
			cb.Colors[3] = cGBP;

			// Two stops share position 0.5, so the color jumps there instead of blending.
			cb.Positions[0] = 0f;
			cb.Positions[1] = 0.5f;
			cb.Positions[2] = 0.5f;
			cb.Positions[3] = 1f;

			lb.InterpolationColors = cb;

			g.FillRectangle(lb, rect);

		}

		/// <summary>
		/// Either draws Text at Center with sf, or calls DrawEdge with the Edges array chosen by
		/// the template, always in color f.
		/// </summary>
		private void MaleText(Bitmap bmp, PointF Center, Color f, StringFormat sf)
		{
			switch (pTextTemplate) {
				case eTextTemplate.Custom:
					SolidBrush sb = new SolidBrush(f);

					using (Graphics _g = Graphics.FromImage(bmp)) {
						_g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault;
						_g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;

						_g.DrawString(Text, Font, sb, new PointF(Center.X, Center.Y), sf);

					}

					sb.Dispose();
					// Disposes the StringFormat received from OnPaint, so the caller must not use
					// it after this call.
					sf.Dispose();

					break;
				case eTextTemplate.FirstLeft:
					DrawEdge(bmp, Edges.EdgeLeftFirst, f);
					break;
				case eTextTemplate.PrevLeft:
					DrawEdge(bmp, Edges.EdgeLeft, f);
					break;
				case eTextTemplate.NextRight:
					DrawEdge(bmp, Edges.EdgeRight, f);
					break;
				case eTextTemplate.LastRight:
					DrawEdge(bmp, Edges.EdgeRightLast, f);
					break;
				case eTextTemplate.FirstUp:
					DrawEdge(bmp, Edges.EdgeUpFirst, f);
					break;
				case eTextTemplate.PrevUp:
					DrawEdge(bmp, Edges.EdgeUp, f);
					break;
				case eTextTemplate.NextDown:
					DrawEdge(bmp, Edges.EdgeDown, f);
					break;
				case eTextTemplate.LastDown:
					DrawEdge(bmp, Edges.EdgeDownLast, f);
					break;

			}
		}

		//This event Is used To support the radio style button
		private void CheckPressed(object Sender, OfficeButtonEventArgs e)
		{
			// Releases every other OfficeButton or LockedOfficeButton under the same parent when a
			// radio-style button is pressed.
			if (Information.IsNothing(Parent)) {
				return;
			}

			// Checks this button's style, which is also the sender's, since this handler is only
			// subscribed to its own event.
			if (ButtonStyle != eStyle.RadioButton) {
				return;
			}

			OfficeButton b = (OfficeButton)Sender;
			int i;
			int loopTo;

			loopTo = Parent.Controls.Count - 1;
			for (i = 0; i <= loopTo; i++) {
				// Exact type comparison, so only these two types are released and any other
				// subclass is skipped.
				if (Parent.Controls[i].GetType().Equals(typeof(OfficeButton))) {
					var button = (OfficeButton)Parent.Controls[i];

					if (!b.Equals(button)) {
						// Setting Pressed to false raises no event, so releasing siblings does not
						// run CheckPressed again.
						button.Pressed = false;
						button.pMouseOver = false;
						button.Invalidate();
					}
				} else if (Parent.Controls[i].GetType().Equals(typeof(LockedOfficeButton))) {
					var lockedButton = (LockedOfficeButton)Parent.Controls[i];

					if (!b.Equals(lockedButton)) {
						lockedButton.Pressed = false;
						lockedButton.pMouseOver = false;
						lockedButton.Invalidate();
					}
				}
			}
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			pMouseOver = true;
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			pMouseOver = false;
			Invalidate();
		}

		/// <summary>
		/// A toggle button flips its state. Other styles become pressed, which raises OB_Pressed
		/// and, for radio style, releases the siblings.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			if (pStyle == eStyle.ToggleButton) {
				Pressed = !Pressed;
			} else {
				Pressed = true;
			}

			Invalidate();
			base.OnMouseDown(e);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			Keys k = e.KeyData;

			// Space works like a mouse click; it bypasses the base call, so the KeyDown event is
			// not raised for Space.
			if (k == Keys.Space) {
				if (pStyle == eStyle.ToggleButton) {
					Pressed = !Pressed;
				} else {
					Pressed = true;
				}

				Invalidate();
			} else {
				base.OnKeyDown(e);
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			// Only push buttons release on mouse up; toggle and radio buttons keep their state
			// until changed elsewhere.
			if (pStyle == eStyle.PushButton) {
				Pressed = false;
			}

			Invalidate();
			base.OnMouseUp(e);
		}

		protected override void OnKeyUp(KeyEventArgs e)
		{
			Keys k = e.KeyData;

			if (k == Keys.Space) {
				// Same as OnMouseUp: only push buttons are released when Space is let go.
				if (pStyle == eStyle.PushButton) {
					Pressed = false;
				}

				Invalidate();
			} else {
				base.OnKeyUp(e);
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			Invalidate();
		}

		/// <summary>
		/// Focus reuses the hover look.
		/// </summary>
		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			pMouseOver = true;
			Invalidate();
		}

		protected override void OnLostFocus(EventArgs e)
		{
			pMouseOver = false;
			Invalidate();
			base.OnLostFocus(e);
		}

		/// <summary>
		/// Hides the base Font so that setting it through an OfficeButton reference repaints the
		/// control.
		/// </summary>
		public new Font Font {
			get { return base.Font; }
			set {
				base.Font = value;
				Invalidate();
			}
		}

		public Color TransparencyKey {
			get { return _TransparencyKey; }
			// Does not repaint; a new key takes effect at the next paint.
			set { _TransparencyKey = value; }
		}

		public Bitmap Image {
			get { return pImage; }
			set {
				pImage = value;
				Invalidate();
			}
		}

		public ContentAlignment ImageAlign {
			get { return pImageAlign; }
			set {
				pImageAlign = value;
				Invalidate();
			}
		}

		public bool Pressed {
			get { return pPressed; }
			set {
				// Raises OB_Pressed each time it is set to true, even if it was already pressed;
				// setting it to false raises nothing.
				pPressed = value;

				if (pPressed)
					OB_PressedEvent?.Invoke(this, new OfficeButtonEventArgs(this));

				Invalidate();
			}
		}

		/// <summary>
		/// No repaint here; the style only changes how later clicks and key presses act.
		/// </summary>
		public eStyle ButtonStyle {
			get { return pStyle; }
			set { pStyle = value; }
		}

		public ContentAlignment TextAlign {
			get { return pTextAlign; }
			set {
				pTextAlign = value;
				Invalidate();
			}
		}

		public override string Text {
			get { return base.Text; }
			set {
				base.Text = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Used in place of ForeColor while the control is disabled; setting it does not repaint.
		/// </summary>
		public Color ForeColorDisabled {
			get { return pForeColorDisabled; }
			set { pForeColorDisabled = value; }
		}

		public eTextTemplate TextTemplate {
			get { return pTextTemplate; }
			set {
				pTextTemplate = value;
				Invalidate();
			}
		}

		public new bool Visible {
			get { return base.Visible; }
			set {
				// Raises OB_VisibleChanged only when the value really changes, and only when it is
				// set through this property.
				if ((base.Visible != value)) {
					base.Visible = value;

					OB_VisibleChangedEvent?.Invoke(this, new OfficeButtonEventArgs(this));
				}
			}

		}

		protected override Size DefaultSize {
			get {
				Size s = new Size(pDefaultRect.Width, pDefaultRect.Height);
				return s;
			}
		}

		public new bool Enabled {
			get { return base.Enabled; }
			set {
				base.Enabled = value;

				// Clears the pressed flag directly, so disabling raises no event and a toggle or
				// radio button comes back released.
				if (!value) {
					pPressed = false;
				}
			}
		}
	}


}
