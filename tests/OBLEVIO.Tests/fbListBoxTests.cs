using System.Drawing;
using System.Windows.Forms;
using OBLEVIO;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class fbListBoxTests
    {
        class List : fbListBox
        {
            public void Draw(DrawItemEventArgs e) { OnDrawItem(e); }
        }

        [Fact]
        public void DrawsItemsWithTheirImageAndDisabledItemsGrey()
        {
            using (var form = new Form())
            {
                var list = new List();
                form.Controls.Add(list);
                form.CreateControl();
                var image = new Bitmap(8, 8);
                using (var g = Graphics.FromImage(image)) g.Clear(Color.Blue);
                list.Items.Add(new fbListBox.TImageItem { Item = "Motor", Image = image, Enabled = true, ForeColor = Color.Red });
                list.Items.Add(new fbListBox.TImageItem { Item = "Segel", Enabled = false, ForeColor = Color.Red });
                list.SelectedIndex = 0;
                Assert.Equal("Motor", list.SelectedItem.ToString());

                int h = list.ItemHeight;
                var font = new Font(FontFamily.GenericSansSerif, 12f, FontStyle.Bold);
                using (var bmp = new Bitmap(150, h))
                using (var g = Graphics.FromImage(bmp))
                {
                    list.Draw(new DrawItemEventArgs(g, font, new Rectangle(0, 0, 150, h), 0, DrawItemState.None));
                    Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(1 + h / 2, 1 + h / 2).ToArgb());
                    Assert.True(ColorComboBoxTests.HasPixel(bmp, c => c.R > 150 && c.G < 80 && c.B < 80), "enabled item in its own colour");

                    list.Draw(new DrawItemEventArgs(g, font, new Rectangle(0, 0, 150, h), 1, DrawItemState.None));
                    Assert.False(ColorComboBoxTests.HasPixel(bmp, c => c.R > 150 && c.G < 80 && c.B < 80), "disabled item grey");
                }
            }
        }
    }
}
