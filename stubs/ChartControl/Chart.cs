// Stand-in for ChartControl's Chart (a third-party chart control that can't be had): a control that draws its
// one series as a line over a grid, with the axes' scales as set (or taken from the values where unset).
// Date values on an axis count in days; the x axis labels them as dates. GetChartAsImage draws the same
// chart into a bitmap of the given size.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace ChartControl
{
    public enum ChartGridStyles { Lines }

    public enum ChartMarkShapes { None }

    public class ChartSeriesValue
    {
        public ChartSeriesValue(DateTime x, double y)
        {
            X = x.ToOADate();
            Y = y;
        }

        internal double X { get; private set; }
        internal double Y { get; private set; }
    }

    public class ChartLabels
    {
        public bool Visible { get; set; } = true;
    }

    public class ChartMark
    {
        public ChartMarkShapes Shape { get; set; } = ChartMarkShapes.None;
    }

    public class ChartSeries
    {
        public List<ChartSeriesValue> Values { get; } = new List<ChartSeriesValue>();
        public ChartLabels Labels { get; } = new ChartLabels();
        public ChartMark Mark { get; } = new ChartMark();
    }

    public class ChartLine
    {
        public DashStyle Dash { get; set; } = DashStyle.Solid;
        public Color Color { get; set; } = Color.LightGray;
    }

    public class ChartGrid
    {
        public ChartLine Line { get; } = new ChartLine();
        public ChartGridStyles XAxisStyle { get; set; } = ChartGridStyles.Lines;
    }

    public class ChartScale
    {
        private object _minimum;
        private object _maximum;

        /// <summary>A number or a date; Nothing takes the smallest value of the series.</summary>
        public object Minimum { get { return _minimum; } set { _minimum = value; IsDate |= value is DateTime; } }

        /// <summary>A number or a date; Nothing takes the largest value of the series.</summary>
        public object Maximum { get { return _maximum; } set { _maximum = value; IsDate |= value is DateTime; } }

        /// <summary>Distance of the grid lines and labels (days on a date axis); 0 draws none.</summary>
        public double MajorUnit { get; set; }

        internal bool IsDate { get; private set; }

        internal static double ToNumber(object value, double fallback)
        {
            if (value == null) return fallback;
            if (value is DateTime) return ((DateTime)value).ToOADate();
            return Convert.ToDouble(value, CultureInfo.InvariantCulture);
        }
    }

    public class ChartAxis
    {
        public ChartScale Scale { get; } = new ChartScale();
    }

    public class Chart : Control
    {
        private const int MarginLeft = 50;
        private const int MarginRight = 10;
        private const int MarginTop = 10;
        private const int MarginBottom = 24;

        public Chart()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
            BackColor = Color.White;
        }

        public ChartSeries Series { get; } = new ChartSeries();
        public ChartAxis XAxis { get; } = new ChartAxis();
        public ChartAxis YAxis { get; } = new ChartAxis();
        public ChartGrid Grid { get; } = new ChartGrid();

        public Bitmap GetChartAsImage(Size size)
        {
            Bitmap bmp = new Bitmap(size.Width, size.Height);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                Draw(g, new Rectangle(Point.Empty, size));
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
            g.Clear(BackColor);
            g.SmoothingMode = SmoothingMode.AntiAlias;
            List<ChartSeriesValue> values = Series.Values.OrderBy(v => v.X).ToList();

            double xMin = ChartScale.ToNumber(XAxis.Scale.Minimum, values.Count > 0 ? values.First().X : 0);
            double xMax = ChartScale.ToNumber(XAxis.Scale.Maximum, values.Count > 0 ? values.Last().X : 1);
            double yMin = ChartScale.ToNumber(YAxis.Scale.Minimum, values.Count > 0 ? values.Min(v => v.Y) : 0);
            double yMax = ChartScale.ToNumber(YAxis.Scale.Maximum, values.Count > 0 ? values.Max(v => v.Y) : 1);
            if (xMax <= xMin) xMax = xMin + 1;
            if (yMax <= yMin) yMax = yMin + 1;

            Rectangle plot = Rectangle.FromLTRB(bounds.Left + MarginLeft, bounds.Top + MarginTop,
                bounds.Right - MarginRight, bounds.Bottom - MarginBottom);
            if (plot.Width <= 0 || plot.Height <= 0) return;

            Func<double, float> px = x => (float)(plot.Left + (x - xMin) / (xMax - xMin) * plot.Width);
            Func<double, float> py = y => (float)(plot.Bottom - (y - yMin) / (yMax - yMin) * plot.Height);

            using (Pen gridPen = new Pen(Grid.Line.Color) { DashStyle = Grid.Line.Dash })
            using (Font font = new Font(FontFamily.GenericSansSerif, 7.5f))
            {
                // Horizontal lines and labels at every major unit of the y axis.
                if (YAxis.Scale.MajorUnit > 0)
                {
                    for (double y = yMin; y <= yMax + 1e-9; y += YAxis.Scale.MajorUnit)
                    {
                        g.DrawLine(gridPen, plot.Left, py(y), plot.Right, py(y));
                        string text = y.ToString("0.##", CultureInfo.CurrentCulture);
                        SizeF sz = g.MeasureString(text, font);
                        g.DrawString(text, font, Brushes.Black, plot.Left - sz.Width - 2, py(y) - sz.Height / 2);
                    }
                }
                // Vertical lines and labels at every major unit of the x axis, counted back from its maximum; a label that
                // would overlap the one right of it is left out.
                if (XAxis.Scale.MajorUnit > 0)
                {
                    float labelsLeft = bounds.Right;
                    for (double x = xMax; x >= xMin - 1e-9; x -= XAxis.Scale.MajorUnit)
                    {
                        if (Grid.XAxisStyle == ChartGridStyles.Lines) g.DrawLine(gridPen, px(x), plot.Top, px(x), plot.Bottom);
                        string text = XAxis.Scale.IsDate
                            ? DateTime.FromOADate(x).ToString("d", CultureInfo.CurrentCulture)
                            : x.ToString("0.##", CultureInfo.CurrentCulture);
                        SizeF sz = g.MeasureString(text, font);
                        float left = Math.Min(px(x) - sz.Width / 2, bounds.Right - sz.Width);
                        if (left + sz.Width > labelsLeft) continue;
                        g.DrawString(text, font, Brushes.Black, left, plot.Bottom + 2);
                        labelsLeft = left;
                    }
                }
                g.DrawRectangle(Pens.Gray, plot);

                if (values.Count > 1)
                {
                    using (Pen linePen = new Pen(Color.RoyalBlue, 1.5f))
                    {
                        g.SetClip(plot);
                        g.DrawLines(linePen, values.Select(v => new PointF(px(v.X), py(v.Y))).ToArray());
                        g.ResetClip();
                    }
                }
                if (Series.Labels.Visible)
                {
                    foreach (ChartSeriesValue v in values)
                    {
                        g.DrawString(v.Y.ToString("0.##", CultureInfo.CurrentCulture), font, Brushes.Black, px(v.X), py(v.Y) - font.Height);
                    }
                }
            }
        }
    }
}
