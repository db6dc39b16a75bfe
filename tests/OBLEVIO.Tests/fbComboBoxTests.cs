using System.Drawing;
using System.Windows.Forms;
using OBLEVIO;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class fbComboBoxTests
    {
        class Combo : fbComboBox
        {
            public void Draw(DrawItemEventArgs e) { OnDrawItem(e); }
        }

        [Fact]
        public void ListsSelectsAndDrawsTheImageOfAnItem()
        {
            using (var form = new Form())
            {
                var combo = new Combo();
                form.Controls.Add(combo);
                form.CreateControl();
                var image = new Bitmap(8, 8);
                using (var g = Graphics.FromImage(image)) g.Clear(Color.Red);
                combo.Items.Add(new fbComboBox.TImgItem { Item = "Tank 1", Image = image });
                combo.Items.Add(new fbComboBox.TImgItem { Item = "Tank 2", Image = image });
                combo.SelectedIndex = 1;

                Assert.Equal("Tank 2", combo.Text);
                using (var bmp = new Bitmap(150, combo.ItemHeight))
                using (var g = Graphics.FromImage(bmp))
                {
                    combo.Draw(new DrawItemEventArgs(g, combo.Font, new Rectangle(0, 0, 150, combo.ItemHeight), 1, DrawItemState.None));
                    Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(1 + combo.ItemHeight / 2, 1 + combo.ItemHeight / 2).ToArgb());
                }
            }
        }
    }
}
