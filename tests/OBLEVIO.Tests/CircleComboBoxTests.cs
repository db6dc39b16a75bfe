using System.Drawing;
using System.Windows.Forms;
using OBLEVIO;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class CircleComboBoxTests
    {
        class Combo : CircleComboBox
        {
            public void Draw(DrawItemEventArgs e) { OnDrawItem(e); }
        }

        [Fact]
        public void ListsSelectsAndDrawsThePieOfAnItem()
        {
            using (var form = new Form())
            {
                var combo = new Combo();
                form.Controls.Add(combo);
                form.CreateControl();
                var reefed = new CircleComboBox.TPercentObj { Item = "1. Reff", Percent = 100, CircleFullColor = Color.Red };
                combo.Items.Add(new CircleComboBox.TPercentObj { Item = "Kein Reff" });
                combo.Items.Add(reefed);
                combo.SelectedIndex = 1;

                Assert.Equal("1. Reff", combo.Text);
                Assert.Equal(100, ((CircleComboBox.TPercentObj)combo.SelectedItem).Percent);
                using (var bmp = new Bitmap(150, 20))
                using (var g = Graphics.FromImage(bmp))
                {
                    combo.Draw(new DrawItemEventArgs(g, combo.Font, new Rectangle(0, 0, 150, 20), 1, DrawItemState.None));
                    int r = combo.Font.Height / 2;
                    Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(2 + r, r).ToArgb());
                }
                Assert.Throws<System.Exception>(() => reefed.Percent = 101);
            }
        }
    }
}
