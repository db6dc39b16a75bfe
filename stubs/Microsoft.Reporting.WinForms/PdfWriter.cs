// Stand-in for Microsoft.Reporting.WinForms: writes laid-out report pages as a plain PDF 1.4 file
// (standard Helvetica fonts in WinAnsi encoding, uncompressed text, images as JPEG).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Text;

namespace Microsoft.Reporting.WinForms
{
    internal static class PdfWriter
    {
        public static byte[] Write(List<ReportPage> pages, string title)
        {
            List<byte[]> objects = new List<byte[]>();  // object n is objects[n - 1]
            // 1 catalog, 2 pages, 3 font regular, 4 font bold; then per page: page, content, images
            objects.Add(null); objects.Add(null);
            objects.Add(Ascii("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"));
            objects.Add(Ascii("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>"));
            List<int> pageIds = new List<int>();

            foreach (ReportPage p in pages)
            {
                StringBuilder content = new StringBuilder();
                StringBuilder xobjects = new StringBuilder();
                int imgNo = 0;
                foreach (PageOp op in p.Ops)
                {
                    if (op.Image != null)
                    {
                        int w, h;
                        byte[] jpeg = ToJpeg(op.Image, out w, out h);
                        if (jpeg == null) continue;
                        MemoryStream ms = new MemoryStream();
                        byte[] head = Ascii(string.Format(CultureInfo.InvariantCulture,
                            "<< /Type /XObject /Subtype /Image /Width {0} /Height {1} /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length {2} >>\nstream\n", w, h, jpeg.Length));
                        ms.Write(head, 0, head.Length); ms.Write(jpeg, 0, jpeg.Length);
                        byte[] tail = Ascii("\nendstream"); ms.Write(tail, 0, tail.Length);
                        objects.Add(ms.ToArray());
                        string name = "Im" + (++imgNo);
                        xobjects.AppendFormat("/{0} {1} 0 R ", name, objects.Count);
                        // keep the aspect ratio inside the box
                        double scale = Math.Min(op.W / w, op.H / h);
                        double dw = w * scale, dh = h * scale;
                        content.AppendFormat(CultureInfo.InvariantCulture, "q {0:0.##} 0 0 {1:0.##} {2:0.##} {3:0.##} cm /{4} Do Q\n",
                                             dw, dh, op.X, p.Height - op.Y - dh, name);
                    }
                    else if (op.Text != null)
                    {
                        content.AppendFormat(CultureInfo.InvariantCulture, "BT /{0} {1:0.##} Tf {2:0.##} {3:0.##} Td (", op.Bold ? "F2" : "F1", op.FontSize,
                                             op.X, p.Height - op.Y - op.FontSize);
                        content.Append(Escape(op.Text));
                        content.Append(") Tj ET\n");
                    }
                }
                byte[] data = Latin1(content.ToString());
                MemoryStream cs = new MemoryStream();
                byte[] ch = Ascii(string.Format("<< /Length {0} >>\nstream\n", data.Length));
                cs.Write(ch, 0, ch.Length); cs.Write(data, 0, data.Length);
                byte[] ct = Ascii("\nendstream"); cs.Write(ct, 0, ct.Length);
                objects.Add(cs.ToArray());
                int contentId = objects.Count;
                objects.Add(Ascii(string.Format(CultureInfo.InvariantCulture,
                    "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Contents {2} 0 R /Resources << /Font << /F1 3 0 R /F2 4 0 R >> /XObject << {3}>> >> >>",
                    p.Width, p.Height, contentId, xobjects)));
                pageIds.Add(objects.Count);
            }

            StringBuilder kids = new StringBuilder();
            foreach (int id in pageIds) kids.AppendFormat("{0} 0 R ", id);
            objects[0] = Ascii("<< /Type /Catalog /Pages 2 0 R >>");
            objects[1] = Ascii(string.Format("<< /Type /Pages /Kids [{0}] /Count {1} >>", kids, pageIds.Count));
            objects.Add(Latin1("<< /Title (" + Escape(title ?? string.Empty) + ") /Producer (TripCon report stand-in) >>"));
            int infoId = objects.Count;

            MemoryStream pdf = new MemoryStream();
            Put(pdf, Ascii("%PDF-1.4\n%\xE2\xE3\xCF\xD3\n"));
            List<long> offsets = new List<long>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(pdf.Position);
                Put(pdf, Ascii(string.Format("{0} 0 obj\n", i + 1)));
                Put(pdf, objects[i]);
                Put(pdf, Ascii("\nendobj\n"));
            }
            long xref = pdf.Position;
            StringBuilder x = new StringBuilder();
            x.AppendFormat("xref\n0 {0}\n0000000000 65535 f \n", objects.Count + 1);
            foreach (long o in offsets) x.AppendFormat("{0:D10} 00000 n \n", o);
            x.AppendFormat("trailer\n<< /Size {0} /Root 1 0 R /Info {1} 0 R >>\nstartxref\n{2}\n%%EOF\n", objects.Count + 1, infoId, xref);
            Put(pdf, Ascii(x.ToString()));
            return pdf.ToArray();
        }

        private static void Put(Stream s, byte[] b) { s.Write(b, 0, b.Length); }

        private static byte[] Ascii(string s) { return Latin1(s); }

        private static byte[] Latin1(string s)
        {
            byte[] b = new byte[s.Length];
            for (int i = 0; i < s.Length; i++) b[i] = s[i] < 256 ? (byte)s[i] : (byte)'?';
            return b;
        }

        private static string Escape(string s)
        {
            StringBuilder sb = new StringBuilder();
            foreach (char ch in s)
            {
                if (ch == '(' || ch == ')' || ch == '\\') sb.Append('\\').Append(ch);
                else if (ch == '\t') sb.Append(' ');
                else if (ch < 32) continue;
                else if (ch == '\u20AC') sb.Append('\x80');
                else sb.Append(ch);
            }
            return sb.ToString();
        }

        private static byte[] ToJpeg(byte[] data, out int w, out int h)
        {
            w = h = 0;
            try
            {
                using (MemoryStream ms = new MemoryStream(data))
                using (Image img = Image.FromStream(ms))
                using (Bitmap bmp = new Bitmap(img.Width, img.Height, PixelFormat.Format24bppRgb))
                {
                    using (Graphics g = Graphics.FromImage(bmp))
                    {
                        g.Clear(Color.White);
                        g.DrawImage(img, 0, 0, img.Width, img.Height);
                    }
                    w = bmp.Width; h = bmp.Height;
                    using (MemoryStream outp = new MemoryStream())
                    {
                        bmp.Save(outp, ImageFormat.Jpeg);
                        return outp.ToArray();
                    }
                }
            }
            catch (ArgumentException) { return null; }
        }
    }

    // Stand-in for Microsoft.Reporting.WinForms: draws one laid-out page into a JPEG image (DpiX/DpiY of the device info).
    internal static class ImageWriter
    {
        public static void WritePage(ReportPage p, string deviceInfo, Stream target)
        {
            float dpiX = Dpi(deviceInfo, "DpiX"), dpiY = Dpi(deviceInfo, "DpiY");
            int w = (int)Math.Ceiling(p.Width / 72 * dpiX), h = (int)Math.Ceiling(p.Height / 72 * dpiY);
            using (Bitmap bmp = new Bitmap(w, h, PixelFormat.Format24bppRgb))
            {
                bmp.SetResolution(dpiX, dpiY);
                using (Graphics g = Graphics.FromImage(bmp))
                {
                    g.Clear(Color.White);
                    g.PageUnit = GraphicsUnit.Point;
                    foreach (PageOp op in p.Ops)
                    {
                        if (op.Image != null)
                        {
                            try
                            {
                                using (MemoryStream ms = new MemoryStream(op.Image))
                                using (Image img = Image.FromStream(ms))
                                {
                                    double scale = Math.Min(op.W / img.Width, op.H / img.Height);
                                    g.DrawImage(img, (float)op.X, (float)op.Y, (float)(img.Width * scale), (float)(img.Height * scale));
                                }
                            }
                            catch (ArgumentException) { }
                        }
                        else if (op.Text != null)
                        {
                            using (Font f = new Font(FontFamily.GenericSansSerif, (float)op.FontSize, op.Bold ? FontStyle.Bold : FontStyle.Regular, GraphicsUnit.Point))
                                g.DrawString(op.Text, f, Brushes.Black, (float)op.X, (float)op.Y);
                        }
                    }
                }
                bmp.Save(target, ImageFormat.Jpeg);
            }
        }

        private static float Dpi(string deviceInfo, string name)
        {
            if (deviceInfo != null)
            {
                int i = deviceInfo.IndexOf("<" + name + ">", StringComparison.OrdinalIgnoreCase);
                if (i >= 0)
                {
                    int s = i + name.Length + 2, e = deviceInfo.IndexOf('<', s);
                    float v;
                    if (e > s && float.TryParse(deviceInfo.Substring(s, e - s).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out v) && v > 0) return v;
                }
            }
            return 96;
        }
    }
}
