/*
 * Owner-drawn Windows Forms list box that draws each entry as text, optionally preceded by a
 * bitmap and greyed per entry, and switches to a separate background colour while it has keyboard
 * focus. WndProc keeps pFocused up to date, and after each paint MaleBild picks the background
 * from pFocused, Enabled and the remembered pTempColor. OnDrawItem lays out the icon and text
 * rectangles for one entry, asks GetRectColor for text colour, back colour and whether to draw a
 * focus rectangle, then fills and draws. Item height follows the Font through SetItemHeight, which
 * runs in the constructor and whenever Font is set.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace OBLEVIO
{
    [ToolboxItem(true)]
    [ToolboxBitmap("D:\\_Projekte\\LogControl_2006\\Code\\Komponenten\\fbListBox\\ListBox.ico")]
    public class fbListBox : ListBox
    {
        /// <summary>
        /// Backing field for the Font override; this, not the inherited font, drives item height.
        /// </summary>
        private Font pFont = new Font("Arial", 9.0f);
        private bool pFocused = false;
        /// <summary>
        /// Background used while the control has focus; set through FocusFillColor.
        /// </summary>
        private Color pFocusFillColor = SystemColors.Window;
        /// <summary>
        /// Background chosen by the user through BackColor, kept so MaleBild can restore it after
        /// focus is lost.
        /// </summary>
        private Color pTempColor = SystemColors.Window;
        private Color _TransparencyKey;
        private IContainer components;

        /// <summary>
        /// Makes the protected base RefreshItem public, so callers can redraw one entry after
        /// changing a TImageItem in place.
        /// </summary>
        public new void RefreshItem(int Index)
        {
            base.RefreshItem(Index);
        }

        private void InitializeComponent()
        {
            components = new Container();
        }

        public fbListBox()
        {
            InitializeComponent();
            this.DoubleBuffered = true;
            // Fixed owner drawing makes every entry use ItemHeight and be painted by OnDrawItem.
            this.DrawMode = DrawMode.OwnerDrawFixed;
            // Reading Handle inside SetItemHeight creates the window handle already during
            // construction.
            this.SetItemHeight();
        }

        /// <summary>
        /// Only sets base.BackColor: the focus colour while focused, pTempColor when enabled, the
        /// system control colour when disabled. It writes base.BackColor directly so the override
        /// setter does not overwrite pTempColor with the focus colour.
        /// </summary>
        private void MaleBild(Graphics g)
        {
            if (pFocused)
            {
                base.BackColor = pFocusFillColor;
            }
            else if (this.Enabled)
            {
                base.BackColor = pTempColor;
            }
            else
            {
                base.BackColor = SystemColors.Control;
            }
        }

        private void Repaint()
        {
            using (Graphics g = Graphics.FromHwnd(this.Handle))
            {
                MaleBild(g);
            }
        }

        protected override void WndProc(ref Message m)
        {
            // The default handling runs first, so the background update below follows the system's
            // own processing.
            base.WndProc(ref m);
            switch (m.Msg)
            {
                // WM_PAINT: re-evaluate the background after each paint.
                case 0xF:
                    Repaint();
                    break;
                // WM_VSCROLL and WM_HSCROLL: redraw the whole control so scrolled entries are
                // repainted.
                case 0x115:
                case 0x114:
                    this.Invalidate();
                    break;
                // WM_SETFOCUS and WM_KILLFOCUS set the flag that MaleBild reads before
                // invalidating.
                case 7:
                    pFocused = true;
                    this.Invalidate();
                    break;
                case 8:
                    pFocused = false;
                    this.Invalidate();
                    break;
            }
        }

        /// <summary>
        /// Empty override: the MeasureItem event is never raised, so ItemHeight alone decides entry
        /// size.
        /// </summary>
        protected override void OnMeasureItem(MeasureItemEventArgs e)
        {
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            Color cl_Text, cl_Back;
            Rectangle myRect;
            bool DrawFocusRect;
            // Nothing is drawn for an empty list or for the index -1 the control passes when no
            // entry exists.
            if (this.Items.Count > 0 && e.Index >= 0)
            {
                string wort;
                bool Enabled = true;
                Rectangle Txt_Rec;
                int px, py;
                TImageItem TIm_Item_local;
                Rectangle r;
                int dx, dy, sx, sy;
                myRect = new Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height);
                // Without an image the text uses the full width at the top of the entry.
                Txt_Rec = new Rectangle(myRect.X, myRect.Y, myRect.Width, this.ItemHeight);
                wort = "";
                if (e.Index >= 0)
                {
                    wort = this.Items[e.Index].ToString();
                    // Exact type match, so subclasses of TImageItem are drawn as plain text.
                    if (Items[e.Index].GetType().Equals(typeof(TImageItem)))
                    {
                        TIm_Item_local = (TImageItem)(this.Items[e.Index]);
                        Enabled = TIm_Item_local.Enabled;
                        if ((TIm_Item_local.Image != null))
                        {
                            // Text starts one item height plus 2 pixels to the right, leaving a
                            // square icon slot; with X 0 and ItemHeight 16 the text starts at 18.
                            sx = myRect.X + this.ItemHeight + 2;
                            py = myRect.Y;
                            Txt_Rec = new Rectangle(sx, py, myRect.Width - sx, myRect.Height);
                            r = new Rectangle(0, 0, TIm_Item_local.Image.Width, TIm_Item_local.Image.Height);
                            px = e.Bounds.X + 1;
                            dy = this.ItemHeight;
                            dx = this.ItemHeight;
                            // Images narrower or lower than ItemHeight are centred at natural
                            // size; larger ones are scaled into the ItemHeight square. For
                            // ItemHeight 16 and a 10 by 12 image the target is 10 by 12 at offsets
                            // 4 and 3.
                            if (TIm_Item_local.Image.Width < this.ItemHeight)
                            {
                                px = px + ((this.ItemHeight - TIm_Item_local.Image.Width) / 2);
                                dy = TIm_Item_local.Image.Width;
                            }
                            py = e.Bounds.Y + 1;
                            if (TIm_Item_local.Image.Height < this.ItemHeight)
                            {
                                py = py + ((this.ItemHeight - TIm_Item_local.Image.Height) / 2);
                                dx = TIm_Item_local.Image.Height;
                            }

                            // Here dy carries the width and dx the height.
                            myRect = new Rectangle(px, py, dy, dx);
                            if ((_TransparencyKey != null))
                            {
                                // MakeTransparent changes the stored Bitmap itself, so the key is
                                // applied to the item's image on every draw.
                                TIm_Item_local.Image.MakeTransparent(this._TransparencyKey);
                            }

                            e.Graphics.DrawImage(TIm_Item_local.Image, myRect, r, GraphicsUnit.Pixel);
                        }
                    }
                }

                // Enabled comes from the TImageItem, or stays true for other item types.
                GetRectColor(e, out DrawFocusRect, out cl_Text, out cl_Back, Enabled);
                // Only the text rectangle is cleared, so the icon drawn above stays visible.
                this.ClearRect(e.Graphics, Txt_Rec, cl_Back);
                if ((DrawFocusRect))
                {
                    ControlPaint.DrawFocusRectangle(e.Graphics, Txt_Rec);
                }

                px = Txt_Rec.X;
                // Centres the text vertically, rounding down: a height of 16 and FontHeight 13
                // give 1.5, drawn 1 pixel down.
                py = Txt_Rec.Y + (int)Math.Round(Math.Floor((double)((Txt_Rec.Height - this.FontHeight) / 2.0)));
                using (SolidBrush solidBrush = new SolidBrush(cl_Text))
                {
                    e.Graphics.DrawString(wort, e.Font, solidBrush, px, py);
                }
            }
        }

        private void ClearRect(Graphics g, Rectangle rect, Color farbe)
        {
            var solidBrush = new SolidBrush(farbe);
            try
            {
                g.FillRectangle(solidBrush, rect);
            }
            finally
            {
                solidBrush.Dispose();
            }
        }

        /// <summary>
        /// Four cases: selected and focused uses highlight colours with a focus rectangle; selected
        /// and unfocused keeps the back colour, uses the item colour and still draws the focus
        /// rectangle; unselected enabled entries get no rectangle; disabled entries are grey. The
        /// non-bold cases read the item's own ForeColor and Enabled again.
        /// </summary>
        private void GetRectColor(DrawItemEventArgs e, out bool DrawFocusRect, out Color cl_Text, out Color cl_Back, bool Enabled)
        {
            // Both operands of the non-short-circuit And are always evaluated; Focused is the
            // control's focus, not the entry's.
            if ((e.State & DrawItemState.Selected) == DrawItemState.Selected & this.Focused)
            {
                if (Enabled)
                {
                    cl_Back = SystemColors.Highlight;
                    cl_Text = SystemColors.HighlightText;
                    DrawFocusRect = true;
                }
                else
                {
                    cl_Back = this.BackColor;
                    cl_Text = SystemColors.GrayText;
                    DrawFocusRect = false;
                }
            }
            else if ((e.State & DrawItemState.Selected) == DrawItemState.Selected & !this.Focused)
            {
                if (Enabled)
                {
                    cl_Back = this.BackColor;
                    // A TImageItem whose Enabled is false is drawn grey even though it is
                    // selected.
                    if (this.Items[e.Index].GetType().Equals(typeof(TImageItem)))
                    {
                        var imageItem = (TImageItem)this.Items[e.Index];
                        Enabled = imageItem.Enabled;
                        if (!Enabled)
                        {
                            cl_Text = SystemColors.GrayText;
                        }
                        else
                        {
                            cl_Text = imageItem.ForeColor;
                        }
                    }
                    else
                    {
                        cl_Text = this.ForeColor;
                    }
                    DrawFocusRect = true;
                }
                else
                {
                    cl_Back = this.BackColor;
                    cl_Text = SystemColors.GrayText;
                    DrawFocusRect = false;
                }
            }
            else if (Enabled)
            {
                cl_Back = this.BackColor;
                if (this.Items[e.Index].GetType().Equals(typeof(TImageItem)))
                {
                    var imageItem = (TImageItem)this.Items[e.Index];
                    Enabled = imageItem.Enabled;
                    if (!Enabled)
                    {
                        cl_Text = SystemColors.GrayText;
                    }
                    else
                    {
                        cl_Text = imageItem.ForeColor;
                    }
                }
                else
                {
                    cl_Text = this.ForeColor;
                }
                DrawFocusRect = false;
            }
            else
            {
                cl_Back = this.BackColor;
                cl_Text = SystemColors.GrayText;
                DrawFocusRect = false;
            }
        }

        /// <summary>
        /// Refresh redraws immediately so entries are laid out for the new width.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            this.Refresh();
        }

        protected override void OnPaint(PaintEventArgs pe)
        {
            MaleBild(pe.Graphics);
        }

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }

        [Description("Hintergrundfarbe wenn Control den Focus hat")]
        public Color FocusFillColor
        {
            get { return pFocusFillColor; }
            set
            {
                if ((value != null))
                {
                    pFocusFillColor = value;
                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Setting the font recomputes ItemHeight so entries and text centring follow the new size.
        /// </summary>
        public override Font Font
        {
            get { return pFont; }
            set
            {
                if ((value != null))
                {
                    pFont = value;
                    this.SetItemHeight();
                }
            }
        }

        /// <summary>
        /// Measures a sample string with the current Font and rounds its height up, so 14.3 pixels
        /// give ItemHeight 15.
        /// </summary>
        private void SetItemHeight()
        {
            Graphics g = Graphics.FromHwnd(this.Handle);
            SizeF dimensions = g.MeasureString("TestjingZeichenkette", this.Font);
            this.ItemHeight = (int)Math.Round(Math.Ceiling((double)dimensions.Height));
        }

        public override Color BackColor
        {
            get { return base.BackColor; }
            set
            {
                if ((value != null))
                {
                    // Remembering the value in pTempColor lets MaleBild return to it after focus
                    // leaves.
                    pTempColor = value;
                    base.BackColor = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the transparency key from an image stored in the TImageItem
        /// </summary>
        /// <returns>
        /// a new color which is used as transparency key
        /// </returns>
        public Color TransparencyKey
        {
            get { return _TransparencyKey; }
            set { _TransparencyKey = value; }
        }

        /// <summary>
        /// List entry carrying display object, optional left-side bitmap, text colour and enabled
        /// flag. Enabled starts false, so a new entry draws grey until Enabled is set to true.
        /// </summary>
        public class TImageItem
        {
            /// <summary>
            /// Its ToString supplies the entry text, so it must be set before the entry is drawn.
            /// </summary>
            public object Item;
            public Bitmap Image;
            private Color _ForeColor;
            private bool _Enabled;

            public TImageItem()
            {
                _ForeColor = SystemColors.WindowText;
            }

            /// <summary>
            /// Returns a <see cref="System.String"/> that represents this instance.
            /// </summary>
            /// <returns>
            /// A <see cref="System.String"/> that represents this instance.
            /// </returns>
            public override string ToString()
            {
                return Item.ToString();
            }

            public bool Enabled
            {
                get { return _Enabled; }
                set
                {
                    if (value != _Enabled)
                    {
                        _Enabled = value;
                    }
                }
            }

            public Color ForeColor
            {
                get { return _ForeColor; }
                set
                {
                    if (_ForeColor != value)
                    {
                        _ForeColor = value;
                    }
                }
            }
        }
    }
}
