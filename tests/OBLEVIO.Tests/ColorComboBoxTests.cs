using System.Drawing;
using System.Windows.Forms;
using OBLEVIO;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class ColorComboBoxTests
    {
        class Combo : ColorComboBox
        {
            public void Draw(DrawItemEventArgs e) { OnDrawItem(e); }
        }

        [Fact]
        public void ListsSelectsAndWritesAnItemInItsColour()
        {
            using (var form = new Form())
            {
                var combo = new Combo();
                form.Controls.Add(combo);
                form.CreateControl();
                combo.Items.Add(new ColorComboBox.TColorObj { Item = "Diesel", Color = Color.Blue });
                combo.Items.Add(new ColorComboBox.TColorObj { Item = "Wasser", Color = Color.Green });
                combo.SelectedIndex = 1;

                Assert.Equal("Wasser", combo.Text);
                using (var bmp = new Bitmap(150, 20))
                using (var g = Graphics.FromImage(bmp))
                {
                    g.Clear(Color.White);
                    combo.Draw(new DrawItemEventArgs(g, new Font(FontFamily.GenericSansSerif, 12f, FontStyle.Bold), new Rectangle(0, 0, 150, 20), 1, DrawItemState.None));
                    Assert.True(HasPixel(bmp, c => c.G > 60 && c.R < 60 && c.B < 60), "text in the item's green");
                    Assert.False(HasPixel(bmp, c => c.R < 60 && c.G < 60 && c.B < 60), "no black text");
                }
            }
        }

        internal static bool HasPixel(Bitmap bmp, System.Func<Color, bool> test)
        {
            for (int x = 0; x < bmp.Width; x++)
                for (int y = 0; y < bmp.Height; y++)
                    if (test(bmp.GetPixel(x, y))) return true;
            return false;
        }
    }
}
