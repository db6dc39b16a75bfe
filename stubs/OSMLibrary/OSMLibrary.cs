// Stand-in for OSMLibrary (a map view that renders OpenStreetMap pages with ships and routes), which can't be
// had: no map renderer or map tiles are here. HtmlGenerator writes a plain HTML page that lists the centre,
// the icons (position and popup text) and the lines (colour and points); OSMViewControl shows that page's
// text, and getAsImage draws the same into a bitmap.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace OSMLibrary
{
    public class LatLon
    {
        public LatLon(double latitude, double longitude)
        {
            Latitude = latitude;
            Longitude = longitude;
        }

        internal double Latitude { get; private set; }
        internal double Longitude { get; private set; }

        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "{0:0.00000}, {1:0.00000}", Latitude, Longitude);
        }
    }

    public class OsmLineData
    {
        private readonly List<LatLon> _points = new List<LatLon>();

        public OsmLineData(string color)
        {
            Color = color;
        }

        internal string Color { get; private set; }
        internal IList<LatLon> Points { get { return _points; } }

        public void addLatLon(LatLon position)
        {
            _points.Add(position);
        }
    }

    public class OsmIconData
    {
        public enum eIcon { Icon_Ship, Icon_ShipWithRoute }

        public OsmIconData(LatLon position, eIcon icon, string popupText)
        {
            Position = position;
            Icon = icon;
            PopupText = popupText;
        }

        internal LatLon Position { get; private set; }
        internal eIcon Icon { get; private set; }
        internal string PopupText { get; private set; }
    }

    public class HtmlGenerator
    {
        private readonly string _title;
        private readonly LatLon _center;
        private readonly List<OsmLineData> _lines;
        private readonly List<OsmIconData> _icons;

        public HtmlGenerator(string title, LatLon center, List<OsmLineData> lines, List<OsmIconData> icons)
        {
            _title = title ?? string.Empty;
            _center = center;
            _lines = lines ?? new List<OsmLineData>();
            _icons = icons ?? new List<OsmIconData>();
        }

        /// <summary>The page for the map view.</summary>
        public string doMagic()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("<html><head><meta charset=\"utf-8\"><title>").Append(Enc(_title)).Append("</title></head><body>");
            sb.Append("<h1>").Append(Enc(_title)).Append("</h1>");
            if (_center != null) sb.Append("<p>").Append(Enc(_center.ToString())).Append("</p>");
            sb.Append("<ul>");
            foreach (OsmIconData icon in _icons)
            {
                sb.Append("<li>").Append(Enc(icon.Position.ToString())).Append(": ").Append(Enc(icon.PopupText)).Append("</li>");
            }
            sb.Append("</ul><ul>");
            foreach (OsmLineData line in _lines)
            {
                sb.Append("<li style=\"color:").Append(Enc(line.Color)).Append("\">")
                  .Append(Enc(string.Join(" - ", line.Points.Select(p => p.ToString())))).Append("</li>");
            }
            sb.Append("</ul></body></html>");
            return sb.ToString();
        }

        private static string Enc(string text)
        {
            return WebUtility.HtmlEncode(text ?? string.Empty);
        }
    }

    public class OSMViewControl : UserControl
    {
        private string _text = string.Empty;

        public OSMViewControl()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
            BackColor = SystemColors.Window;
        }

        public void setDocumentText(string html)
        {
            string text = Regex.Replace(html ?? string.Empty, @"<\s*(br\s*/?|/h\d|/p|/li)\s*>", "\n", RegexOptions.IgnoreCase);
            text = Regex.Replace(text, @"<head>.*?</head>", string.Empty, RegexOptions.IgnoreCase | RegexOptions.Singleline);
            text = Regex.Replace(text, "<[^>]*>", string.Empty);
            _text = WebUtility.HtmlDecode(text).Trim();
            Invalidate();
        }

        public Image getAsImage()
        {
            Bitmap bmp = new Bitmap(Math.Max(1, Width), Math.Max(1, Height));
            using (Graphics g = Graphics.FromImage(bmp))
            {
                Draw(g, new Rectangle(0, 0, bmp.Width, bmp.Height));
            }
            return bmp;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics, ClientRectangle);
        }

        private void Draw(Graphics g, Rectangle bounds)
        {
            using (SolidBrush back = new SolidBrush(BackColor)) g.FillRectangle(back, bounds);
            bounds.Inflate(-4, -4);
            TextRenderer.DrawText(g, _text, Font, bounds, ForeColor, TextFormatFlags.Left | TextFormatFlags.Top | TextFormatFlags.WordBreak | TextFormatFlags.NoPrefix);
        }
    }
}
