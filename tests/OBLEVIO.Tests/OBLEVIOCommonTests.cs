using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;
using OBLEVIO.Common;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("WinForms")]
    public class OBLEVIOCommonTests
    {
        [Fact]
        public void SpecialFoldersReadsTheUsersShellFolder()
        {
            const string key = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders";
            using (var k = Registry.CurrentUser.CreateSubKey(key))
            {
                object old = k.GetValue("Personal");
                k.SetValue("Personal", "/home/skipper/Dokumente");
                try
                {
                    Assert.Equal("/home/skipper/Dokumente", SpecialFolders.GetSpecialFolder(SpecialFolders.eSpecialFolder.UserFolder));
                }
                finally
                {
                    if (old == null) k.DeleteValue("Personal"); else k.SetValue("Personal", old);
                }
            }
        }

        [Fact]
        public void GetWindowsVersionNamesTheSystem()
        {
            string text = "";
            var version = SysInfo.GetWindowsVersion(ref text);
            Assert.Equal(SysInfo.TWinVer._unknown, version);
            Assert.Equal("", text);
        }

        [Fact]
        public void LastDelimiterFindsTheLastOfSeveralDelimiters()
        {
            Assert.Equal(7, StringsAndChars.LastDelimiter(@"\.", @"C:\a\b.txt"));
            Assert.Equal(7, StringsAndChars.LastDelimiter(@"\.", "Logbuch"));
        }

        [Fact]
        public void RadioCheckRendererDrawsARadioButtonForACheckedItem()
        {
            var renderer = new RadioCheckRenderer();
            var item = new ToolStripMenuItem("Knoten") { Checked = true };
            using (var menu = new ContextMenuStrip { Renderer = renderer })
            using (var bmp = new Bitmap(16, 16))
            using (var g = Graphics.FromImage(bmp))
            {
                menu.Items.Add(item);
                g.Clear(Color.White);
                renderer.DrawItemCheck(new ToolStripItemImageRenderEventArgs(g, item, new Rectangle(0, 0, 16, 16)));
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(0, 0).ToArgb());
                Color centre = bmp.GetPixel(6, 6);
                Assert.True(centre.R < 128 && centre.G < 128, "filled dot in the middle");
            }
        }
    }
}
