/*
 * Draws a drop-down list where each entry shows a small circle filled to a percentage, followed by
 * the entry's text. Callers add TPercentObj values to Items, each carrying a label object, a 0–100
 * percent and optional colors. The constructor switches the control to fixed owner-draw, so the
 * base ComboBox calls OnDrawItem for each entry. That method paints the background for the
 * selection state, then the circle, then the text.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace OBLEVIO
{

    public class CircleComboBox : ComboBox
    {
        private const double DEG = Math.PI / 180;
        private IContainer components;
        /// <summary>
        /// Text and outline color, copied from ForeColor once in the constructor, so later
        /// ForeColor changes don't reach the drawing.
        /// </summary>
        private Color f;

        /// <summary>
        /// Entry type stored in Items; a null color property makes the drawing use its default for
        /// that part.
        /// </summary>
        public struct TPercentObj
        {
            public object Item;
            private int _Percent;
            Color? _CircleFullColor;
            Color? _CirclePartColor;
            Color? _CircleClearColor;
            public Color? CircleFullColor
            {
                get { return _CircleFullColor; }
                set { _CircleFullColor = value; }
            }

            public Color? CirclePartColor
            {
                get { return _CirclePartColor; }
                set { _CirclePartColor = value; }
            }

            public Color? CircleClearColor
            {
                get { return _CircleClearColor; }
                set { _CircleClearColor = value; }
            }

            public int Percent
            {
                get { return _Percent; }
                set
                {
                    // Accepts 0 through 100 inclusive; any other value throws with the item's text
                    // in the message and keeps the previous percent.
                    if (value >= 0 & value <= 100)
                    {
                        _Percent = value;
                    }
                    else
                    {
                        throw new Exception(this.Item.ToString() + " (Percent) - Out of Range (0-100 only)");
                    }
                }
            }
            /// <summary>
            /// Supplies the label that OnDrawItem draws; a null Item gives an empty string.
            /// </summary>
            public override string ToString()
            {
                return (Information.IsNothing(Item) ? "" : Item.ToString());
            }
        }
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }

        public CircleComboBox()
        {
            f = ForeColor;
            InitializeComponent();
            // Owner-draw is what makes the base control call OnDrawItem; DropDownList removes the
            // editable text box.
            DrawMode = DrawMode.OwnerDrawFixed;
            DropDownStyle = ComboBoxStyle.DropDownList;
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            TPercentObj _item;
            Color _FullColor;
            Color _PartColor;
            Color _PieBackColor;
            Brush _TextBrush;
            Rectangle _CircleRectangle;
            int _DrawingItemPercent;

            // Index is -1 when there is no current entry to paint, so nothing is drawn then.
            if (Items.Count > 0 & e.Index >= 0)
            {
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
                object o = Items[e.Index];
                // An object that is not a TPercentObj gives a percent of 0 here.
                _DrawingItemPercent = (o as TPercentObj?).GetValueOrDefault().Percent;
                _item = (TPercentObj)Items[e.Index];
                // Defaults are ActiveCaption for full and partial fill and the control's BackColor
                // for an empty circle; the entry's own colors replace them below.
                _FullColor = SystemColors.ActiveCaption;
                _PartColor = SystemColors.ActiveCaption;
                _PieBackColor = BackColor;
                if (_item.CircleFullColor != null)
                {
                    _FullColor = _item.CircleFullColor.Value;
                }

                if (_item.CirclePartColor != null)
                {
                    _PartColor = _item.CirclePartColor.Value;
                }

                if (_item.CircleClearColor != null)
                {
                    _PieBackColor = _item.CircleClearColor.Value;
                }

                // Selected and focused gets the system highlight colors; selected but unfocused
                // keeps the plain background but still draws the focus rectangle.
                if ((e.State & DrawItemState.Selected) == DrawItemState.Selected & Focused)
                {
                    e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds);
                    _TextBrush = new SolidBrush(SystemColors.HighlightText);
                    ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds);

                }
                else if ((e.State & DrawItemState.Selected) == DrawItemState.Selected & Focused == false)
                {
                    e.Graphics.FillRectangle(new SolidBrush(BackColor), e.Bounds);
                    _TextBrush = new SolidBrush(f);
                    ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds);

                }
                else
                {
                    e.Graphics.FillRectangle(new SolidBrush(BackColor), e.Bounds);
                    _TextBrush = new SolidBrush(f);
                }

                // Get rectangle for circle
                _CircleRectangle = new Rectangle(e.Bounds.X + 2, e.Bounds.Y, Font.Height, Font.Height);
                // 0 and 100 are drawn as whole ellipses, without a pie.
                if (_DrawingItemPercent == 0)
                {
                    // Draw empty circle
                    e.Graphics.FillEllipse(new SolidBrush(_PieBackColor), _CircleRectangle);
                    e.Graphics.DrawEllipse(new Pen(f), _CircleRectangle);
                }
                else if (_DrawingItemPercent == 100)
                {
                    // Draw full circle
                    e.Graphics.FillEllipse(new SolidBrush(_FullColor), _CircleRectangle);
                    e.Graphics.DrawEllipse(new Pen(f), _CircleRectangle);
                }
                else
                {
                    // Calculate pie size
                    float _PieSize = (float)(360 * _DrawingItemPercent / 100.0);
                    // Draw filled pie
                    e.Graphics.FillEllipse(new SolidBrush(BackColor), _CircleRectangle);
                    // GDI+ angles run clockwise from the positive x-axis, so a start of 270 is the
                    // top. For example, 25 percent gives 360 * 25 / 100.0 = 90, a quarter sweep
                    // from the top to the right-hand side.
                    e.Graphics.FillPie(new SolidBrush(_PartColor), _CircleRectangle, 270, _PieSize);
                    e.Graphics.DrawEllipse(new Pen(f), _CircleRectangle);
                }

                // Draw string next to circle
                e.Graphics.DrawString(Items[e.Index].ToString(), e.Font, _TextBrush, e.Bounds.X + FontHeight + 5, e.Bounds.Y);
            }
        }
    }
}
