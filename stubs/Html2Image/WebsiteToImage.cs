// Stand-in for Html2Image's WebsiteToImage (renders a web page to an image with a browser engine), which can't
// be had: no browser engine is here. Generate reads the page (a file or a URL), and draws its visible text,
// without styles, scripts or pictures, onto a white bitmap.
using System;
using System.Drawing;
using System.Net;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Html2Image
{
    public class WebsiteToImage
    {
        private const int PageWidth = 800;

        public Bitmap Generate(string url)
        {
            string html;
            using (WebClient client = new WebClient())
            {
                html = client.DownloadString(url);
            }
            string text = Regex.Replace(html, @"<(script|style|head)\b.*?</\1\s*>", string.Empty, RegexOptions.IgnoreCase | RegexOptions.Singleline);
            text = Regex.Replace(text, @"<\s*(br\s*/?|/p|/div|/h\d|/li|/tr)\s*>", "\n", RegexOptions.IgnoreCase);
            text = WebUtility.HtmlDecode(Regex.Replace(text, "<[^>]*>", string.Empty)).Trim();

            Font font = SystemFonts.DefaultFont;
            Size size = TextRenderer.MeasureText(text, font, new Size(PageWidth - 16, int.MaxValue), TextFormatFlags.WordBreak | TextFormatFlags.NoPrefix);
            Bitmap bmp = new Bitmap(PageWidth, Math.Max(1, size.Height + 16));
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                TextRenderer.DrawText(g, text, font, new Rectangle(8, 8, PageWidth - 16, size.Height), Color.Black, TextFormatFlags.WordBreak | TextFormatFlags.NoPrefix);
            }
            return bmp;
        }
    }
}
