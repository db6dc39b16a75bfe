using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Xunit;

namespace OBLEVIO.Tests
{
    public class CommonTests
    {
        [Fact]
        public void Base64CarriesACommentAsPinmidDoes()
        {
            // $PINMID carries a free comment base64-coded in one field, so commas and umlauts survive
            string comment = "Tonne 4, Backbord – Öl";
            string field = base64.encode(comment);
            Assert.DoesNotContain(",", field);
            Assert.Equal(comment, base64.decode(field));
            Assert.Equal(string.Empty, base64.encode(""));
        }

        [Fact]
        public void ShrinkImageFitsANearlySquarePictureIntoTheCanvas()
        {
            // 400 x 390 is wider than tall, but taller than the 320 x 240 canvas in proportion.
            var data = new MemoryStream();
            using (var pic = new Bitmap(400, 390))
            {
                using (var g = Graphics.FromImage(pic)) g.Clear(Color.Red);
                pic.Save(data, ImageFormat.Png);
            }
            data.Position = 0;
            using (var shrunk = GraphicStuff.ShrinkImage(data, 74))
            using (var canvas = new Bitmap(shrunk))
            {
                Assert.Equal(new Size(320, 240), canvas.Size);
                int red = Color.Red.ToArgb();
                // The whole height is shown, with the bars left and right.
                Assert.Equal(red, canvas.GetPixel(160, 2).ToArgb());
                Assert.Equal(red, canvas.GetPixel(160, 237).ToArgb());
                Assert.Equal(0, canvas.GetPixel(5, 120).A);
                Assert.Equal(0, canvas.GetPixel(314, 120).A);
            }
        }
    }
}
