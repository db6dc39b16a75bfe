using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using OBLEVIO;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class OfficeButtonTests
    {
        // The mouse reaches a button through its own OnMouseDown and OnMouseUp.
        static void Click(Control c)
        {
            var e = new MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0);
            foreach (var name in new[] { "OnMouseDown", "OnMouseUp" })
                typeof(Control).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, new object[] { e });
        }

        [Fact]
        public void PushButtonRaisesOB_PressedAndSpringsBack()
        {
            using (var form = new Form())
            {
                var button = new OfficeButton { ButtonStyle = OfficeButton.eStyle.OfficeXP, TextTemplate = OfficeButton.eTextTemplate.Come };
                form.Controls.Add(button);
                form.CreateControl();
                int pressed = 0;
                button.OB_Pressed += (s, e) => { pressed++; Assert.Same(button, e.OfficeButton); };

                Click(button);

                Assert.Equal(1, pressed);
                Assert.False(button.Pressed);
            }
        }

        [Fact]
        public void RadioButtonsOfAListReleaseEachOther()
        {
            using (var form = new Form())
            {
                var list = new OfficeButtonList { ListLayout = OfficeButtonList.eListLayout.horz_scroll, Size = new Size(200, 23) };
                var start = new LockedOfficeButton();
                var ziel = new LockedOfficeButton();
                list.Buttons.Add(start);
                list.Buttons.Add(ziel);
                start.ButtonStyle = OfficeButton.eStyle.MultiStateButton;
                ziel.ButtonStyle = OfficeButton.eStyle.MultiStateButton;
                form.Controls.Add(list);
                form.CreateControl();
                int zielPressed = 0;
                ziel.OB_Pressed += (s, e) => zielPressed++;

                Click(start);
                Click(ziel);

                Assert.True(ziel.Pressed);
                Assert.False(start.Pressed);
                Assert.Equal(1, zielPressed);
                Assert.Equal(new Point(start.Width - 1, 0), ziel.Location);

                // a button handed in through AddButton joins a list and its layout
                var other = new OfficeButtonList { ListLayout = OfficeButtonList.eListLayout.horz_scroll, Size = new Size(200, 23) };
                other.Buttons.Add(new LockedOfficeButton());
                var dritt = new LockedOfficeButton();
                Assert.Equal(2, other.AddButton(dritt));
                Assert.Same(dritt, other.Buttons[1]);
                Assert.Equal(new Point(other.Buttons[0].Width - 1, 0), dritt.Location);
            }
        }

        [Fact]
        public void ArrowTemplatesDrawTheirGlyph()
        {
            using (var form = new Form())
            {
                var first = new OfficeButton { Size = new Size(25, 25), ForeColor = Color.Red, TextTemplate = OfficeButton.eTextTemplate.Erstes };
                var next = new OfficeButton { Size = new Size(25, 25), ForeColor = Color.Red, TextTemplate = OfficeButton.eTextTemplate.Nächstes };
                form.Controls.Add(first);
                form.Controls.Add(next);
                form.CreateControl();
                using (var a = new Bitmap(25, 25))
                using (var b = new Bitmap(25, 25))
                {
                    first.DrawToBitmap(a, new Rectangle(0, 0, 25, 25));
                    next.DrawToBitmap(b, new Rectangle(0, 0, 25, 25));
                    int red = Color.Red.ToArgb();
                    // The 11 x 11 glyph sits at 7..17: the bar over the upward tip, and the downward tip.
                    Assert.Equal(red, a.GetPixel(12, 9).ToArgb());
                    Assert.Equal(red, a.GetPixel(12, 11).ToArgb());
                    Assert.NotEqual(red, a.GetPixel(8, 11).ToArgb());
                    Assert.Equal(red, a.GetPixel(8, 15).ToArgb());
                    Assert.Equal(red, b.GetPixel(12, 14).ToArgb());
                    Assert.NotEqual(red, b.GetPixel(8, 14).ToArgb());
                    Assert.Equal(red, b.GetPixel(8, 10).ToArgb());
                }
            }
        }
    }
}
