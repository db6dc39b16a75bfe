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
    }
}
