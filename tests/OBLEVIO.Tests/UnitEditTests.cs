using System;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using OBLEVIO;
using OBLEVIO.Common;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class UnitEditTests
    {
        class Edit : UnitEdit
        {
            public void Enter() { OnEnter(EventArgs.Empty); }
            public void Leave() { OnValidated(EventArgs.Empty); }
            // Each key goes in as a WM_CHAR message, followed by its key release.
            public void Type(string keys)
            {
                foreach (char c in keys)
                {
                    var m = Message.Create(Handle, 0x102, (IntPtr)c, IntPtr.Zero);
                    WndProc(ref m);
                    OnKeyUp(new KeyEventArgs(Keys.None));
                }
            }
        }

        [Fact]
        public void ParsesTheTypedNumberAndShowsItWithItsUnit()
        {
            var culture = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                using (var form = new Form())
                {
                    var edit = new Edit { DecimalCount = 1, MinValue = 0, MaxValue = 500 };
                    edit.Unit = new TUnit { Text = "ltr", ID = 1 };
                    form.Controls.Add(edit);
                    form.CreateControl();
                    int changed = 0, discarded = 0;
                    edit.ValueChanged += (s, e) => changed++;
                    edit.InvalidValueDiscarded += (s, e) => discarded++;

                    edit.Enter();
                    edit.Text = "12,34";
                    edit.Leave();
                    Assert.Equal(12.34, edit.Value);
                    Assert.Equal("12,3 ltr", edit.Text);
                    Assert.Equal(1, changed);

                    edit.Enter();
                    Assert.Equal("12,3", edit.Text);
                    edit.Text = "600";
                    edit.Leave();
                    Assert.Equal(12.34, edit.Value);
                    Assert.Equal(1, discarded);
                    Assert.Equal("12,3 ltr", edit.Text);
                }
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void TakesNumbersTypedKeyByKey()
        {
            var culture = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                using (var form = new Form())
                {
                    // As the autolog's change of course: 20 to 170 degrees.
                    var course = new Edit { MinValue = 20, MaxValue = 170 };
                    var depth = new Edit { DecimalCount = 1, MinValue = 0, MaxValue = 25 };
                    form.Controls.Add(course);
                    form.Controls.Add(depth);
                    form.CreateControl();

                    // "1" and "12" lie below the minimum on the way to 120.
                    course.Enter();
                    course.SelectAll();
                    course.Type("120");
                    course.Leave();
                    Assert.Equal(120, course.Value);

                    // The period key gives the decimal separator, not a group separator.
                    depth.Enter();
                    depth.SelectAll();
                    depth.Type("2.5");
                    depth.Leave();
                    Assert.Equal(2.5, depth.Value);
                }
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }
    }
}
