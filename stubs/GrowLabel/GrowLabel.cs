// Stand-in for GrowLabel (a label that can't be had): a Label whose height grows with its word-wrapped text.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace GrowLabel
{
    public class GrowLabel : Label
    {
        public GrowLabel()
        {
            AutoSize = false;
        }

        private void ResizeLabel()
        {
            Size proposed = new Size(Width, int.MaxValue);
            Height = TextRenderer.MeasureText(Text, Font, proposed, TextFormatFlags.WordBreak).Height + Padding.Vertical;
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); ResizeLabel(); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); ResizeLabel(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if (IsHandleCreated) ResizeLabel(); }
    }
}
