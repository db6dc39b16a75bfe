// Stand-in for OVT.CustomControls.CollapsiblePanel (a third-party control that can't be had): a panel with a
// header line (text, image, font, colour); a click on the header collapses it to the header or expands it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace OVT.CustomControls
{
    public class CollapsiblePanel : Panel
    {
        private const int HeaderHeight = 28;
        private bool _collapsed;
        private int _expandedHeight;
        private string _headerText = string.Empty;
        private Image _headerImage;
        private Font _headerFont = SystemFonts.DefaultFont;
        private Color _headerTextColor = Color.Black;

        public event EventHandler Expanding;
        public event EventHandler Collapsing;

        public CollapsiblePanel()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            Padding = new Padding(0, HeaderHeight, 0, 0);
        }

        public string HeaderText { get { return _headerText; } set { _headerText = value ?? string.Empty; Invalidate(); } }
        public Image HeaderImage { get { return _headerImage; } set { _headerImage = value; Invalidate(); } }
        public Font HeaderFont { get { return _headerFont; } set { _headerFont = value; Invalidate(); } }
        public Color HeaderTextColor { get { return _headerTextColor; } set { _headerTextColor = value; Invalidate(); } }

        [DefaultValue(false)]
        public bool Collapsed
        {
            get { return _collapsed; }
            set { if (value) Collapse(); else Expand(); }
        }

        public void Collapse()
        {
            if (_collapsed) return;
            Collapsing?.Invoke(this, EventArgs.Empty);
            _expandedHeight = Height;
            _collapsed = true;
            AutoSize = false;
            Height = HeaderHeight;
        }

        public void Expand()
        {
            if (!_collapsed) return;
            Expanding?.Invoke(this, EventArgs.Empty);
            _collapsed = false;
            Height = _expandedHeight;
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Y < HeaderHeight)
            {
                if (_collapsed) Expand(); else Collapse();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int x = 4;
            if (_headerImage != null)
            {
                e.Graphics.DrawImage(_headerImage, x, (HeaderHeight - 16) / 2, 16, 16);
                x += 20;
            }
            TextRenderer.DrawText(e.Graphics, _headerText, _headerFont, new Rectangle(x, 0, Width - x, HeaderHeight),
                _headerTextColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, HeaderHeight - 1, Width, HeaderHeight - 1);
        }
    }
}
