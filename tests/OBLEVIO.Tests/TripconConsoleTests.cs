using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using TripconConsole;
using Xunit;

namespace OBLEVIO.Tests
{
    public class TripconConsoleTests
    {
        private static uc_Console Show(uc_Console.eConsoleStyle style, out Form form)
        {
            form = new Form { Size = new Size(1040, 620) };
            var console = new uc_Console { ConsoleStyle = style };
            form.Controls.Add(console);
            form.Show();
            Application.DoEvents();
            return console;
        }

        private static MemoryStream Jpeg(Color colour)
        {
            var ms = new MemoryStream();
            using (var bmp = new Bitmap(8, 8)) { using (var g = Graphics.FromImage(bmp)) g.Clear(colour); bmp.Save(ms, ImageFormat.Jpeg); }
            ms.Position = 0;
            return ms;
        }

        [Fact]
        public void ShowsALogEntryInViewEditAndLiveStyle()
        {
            Form form;
            var view = Show(uc_Console.eConsoleStyle.View, out form);
            using (form)
            {
                view.lstClouds = new[] { "klar", "bewölkt" };
                view.Clouds = "bewölkt";
                view.TripDZ = new DateTime(2017, 2, 7, 14, 30, 0);
                view.Logevent = "Routineeintrag";
                view.ILSpeed.Value = 6.5;
                view.LockAutomaticCapturedValue(uc_Console.eInputFrame.Speed);
                Assert.True(view.lbl_Clouds.Visible);
                Assert.False(view.lst_Clouds.Visible);
                Assert.Equal("bewölkt", view.lbl_Clouds.Text);
                Assert.Equal("Routineeintrag", view.lbl_Logevent.Text);
                Assert.Equal(100, view.gbx_Speed.Progress);
                Assert.False(view.ILSpeed.CanEdit);
                Assert.Equal(view.ColorView, view.gbx_Speed.BackColor);
                view.SetNoValue(uc_Console.eInputFrame.AirPress);
                Assert.Null(view.ILLuftdruck.Value);

                var edit = new uc_Console { ConsoleStyle = uc_Console.eConsoleStyle.Edit_Immediately };
                form.Controls.Add(edit);
                edit.AllowedDates = new[] { new DateTime(2017, 2, 6).ToShortDateString(), new DateTime(2017, 2, 7).ToShortDateString() };
                edit.TripDZ = new DateTime(2017, 2, 7, 9, 15, 0);
                Assert.True(edit.lst_EditDate.Visible);
                Assert.True(edit.pnl_Edit.Visible);
                Assert.Equal(new DateTime(2017, 2, 7, 9, 15, 0), edit.TripDZ);

                var live = new uc_Console { ConsoleStyle = uc_Console.eConsoleStyle.Live };
                form.Controls.Add(live);
                live.PictureStyle = uc_Console.ePictureStyle.RTSP;
                Assert.True(live.pnl_Live.Visible);
                Assert.False(live.pnl_ViewEdit.Visible);
                Assert.True(live.pnl_RtspStream.Visible);
                Assert.False(live.pic_Image.Visible);
                live.PictureStyle = uc_Console.ePictureStyle.Archiv;
                Assert.True(live.pic_Image.Visible);
            }
        }

        [Fact]
        public void TakesValuesTypedIn()
        {
            Form form;
            var console = Show(uc_Console.eConsoleStyle.Live, out form);
            using (form)
            {
                console.ILWindspeed.MaxValue = 100;
                console.SetWindValue(270, 0);
                Assert.False(console.fbKompassWind.ShowNeedle);
                console.ILWindspeed.Focus();
                console.ILWindspeed.Text = "12";
                MethodInfo leave = typeof(Control).GetMethod("OnLeave", BindingFlags.Instance | BindingFlags.NonPublic);
                leave.Invoke(console.ILWindspeed, new object[] { EventArgs.Empty });
                Assert.Equal(12.0, console.ILWindspeed.Value);
                Assert.True(console.fbKompassWind.ShowNeedle);

                console.edt_Comment.Text = "Anker auf";
                Assert.Equal("Anker auf", console.Comment);
                console.lstPersons = new[] { "Max", "Erika" };
                console.lst_LivePersons.SelectedIndex = 1;
                Assert.Equal("Erika", console.LogWriter);
                console.LogWriter = "Gast";
                Assert.Equal("Gast", console.lst_LivePersons.SelectedItem);
            }
        }

        [Fact]
        public void RaisesItsEvents()
        {
            Form form;
            var live = Show(uc_Console.eConsoleStyle.Live, out form);
            using (form)
            {
                var view = new uc_Console { ConsoleStyle = uc_Console.eConsoleStyle.View };
                form.Controls.Add(view);
                view.BringToFront();
                var raised = new List<string>();
                EventHandler log(string name) => (s, e) => raised.Add(name);
                live.EventClickSaveButton += log("save");
                live.EventClickTripButton += log("trip");
                live.EventClickCrewButton += log("crew");
                live.EventClickPictureCapture += log("picture");
                live.EventClickPictureTrash += log("picturetrash");
                live.EventClickMultimediaCapture += log("mm");
                live.EventClickMultimediaTrash += log("mmtrash");
                live.EventClickAISInfo += log("ais");
                view.EventClickLogentryEdit += log("edit");
                view.EventClickLogentryDelete += log("delete");

                live.BringToFront();
                Application.DoEvents();
                live.btn_LiveWriteLogentry.PerformClick();
                live.btn_TripButton.PerformClick();
                live.btn_CrewButton.PerformClick();
                live.btn_CapturePicture.Width = 150;
                MethodInfo up = typeof(Control).GetMethod("OnMouseUp", BindingFlags.Instance | BindingFlags.NonPublic);
                MethodInfo down = typeof(Control).GetMethod("OnMouseDown", BindingFlags.Instance | BindingFlags.NonPublic);
                var at = new object[] { new MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0) };
                down.Invoke(live.btn_CapturePicture, at);
                up.Invoke(live.btn_CapturePicture, at);
                live.btn_TrashPicture.PerformClick();
                live.btn_CaptureMM.PerformClick();
                live.btn_TrashMM.PerformClick();
                live.btn_AISInfo.PerformClick();
                view.BringToFront();
                view.Logentries = new List<object> { "a" };
                view.LogentryIndex = 0;
                Application.DoEvents();
                view.btn_EditLogEntry.PerformClick();
                view.btn_DeleteLogEntry.PerformClick();
                Assert.Equal(new[] { "save", "trip", "crew", "picture", "picturetrash", "mm", "mmtrash", "ais", "edit", "delete" }, raised);
            }
        }

        [Fact]
        public void BrowsesLogEntriesAndTheirPictures()
        {
            Form form;
            var view = Show(uc_Console.eConsoleStyle.View, out form);
            using (form)
            {
                var shown = new List<object>();
                view.EventLogentryChanged += (s, e) => shown.Add(s);
                view.Logentries = new List<object> { "e1", "e2", "e3" };
                view.LogentryIndex = 0;
                Assert.False(view.btnPrev.Enabled);
                view.btnNext.Pressed = true;
                view.btnLast.Pressed = true;
                Assert.False(view.btnNext.Enabled);
                view.btnFirst.Pressed = true;
                Assert.Equal(new object[] { "e1", "e2", "e3", "e1" }, shown);
                Assert.Equal("e1", view.SelectedLogentry);

                view.LogentryImages = new List<MemoryStream> { Jpeg(Color.Red), Jpeg(Color.Blue) };
                view.AddLogentryImages(new List<MemoryStream> { Jpeg(Color.Green) });
                Assert.Equal(2, view.LogentryImageIndex);
                view.btn_PrevPic.Pressed = true;
                Assert.Equal(1, view.LogentryImageIndex);
                Assert.NotNull(view.pic_ViewPic.Image);
                view.RemoveCurrentLogentryImage();
                Assert.Equal(2, view.LogentryImageCount);
                Assert.Equal(0, view.LogentryImageIndex);
                Assert.False(view.btn_PrevPic.Enabled);
                Assert.True(view.btn_NextPic.Enabled);
                view.Clear();
                Assert.Equal(-1, view.LogentryIndex);
                Assert.Null(view.SelectedLogentry);
            }
        }

        [Fact]
        public void ClearTakesTheMultimediaItemAndDisablesPlay()
        {
            Form form;
            var view = Show(uc_Console.eConsoleStyle.View, out form);
            using (form)
            {
                view.MultimediaItem = new uc_Console.TMultimediaItem("wav", new MemoryStream(new byte[] { 1, 2, 3 }));
                Assert.True(view.btn_ViewPlayMultimedia.Enabled);
                view.Clear();
                Assert.False(view.btn_ViewPlayMultimedia.Enabled);
            }
        }
    }
}
