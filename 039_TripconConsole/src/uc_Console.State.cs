using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using OBLEVIO;

namespace TripconConsole
{
    /// <summary>
    /// The console's state, its events, its styles and the input frames TripCon reads, locks and clears.
    /// </summary>
    public partial class uc_Console : UserControl
    {
        /// <summary>The console's look: live entry (main window), view of the archive, or editing an entry.</summary>
        public enum eConsoleStyle
        {
            Edit,
            View,
            Live,
            Edit_Immediately = Edit
        }

        /// <summary>What the picture frame shows: a still picture or one of the live panels.</summary>
        public enum ePictureStyle
        {
            Archiv,
            Boat,
            Manual,
            Disable,
            Webcam,
            Mobotix,
            MxPEG = Mobotix,
            GoFree,
            RTSP,
            GoPro,
            isDocumentCam,
            isTripCam,
            isFishCam,
            isCustomPicture
        }

        /// <summary>The input frames (group boxes) of the console, under the names TripCon and the console use.</summary>
        public enum eInputFrame
        {
            TripDZ,
            Date = TripDZ,
            Logevent,
            Triplog,
            Speed,
            Position,
            Width = Position,
            il_Position = Position,
            Course,
            Kurs = Course,
            it_RechtKurs = Course,
            Luftdruck,
            AirPressure = Luftdruck,
            AirPress = Luftdruck,
            Lufttemperatur,
            AirTemp = Lufttemperatur,
            Wassertiefe,
            WaterDepth = Wassertiefe,
            Depth = Wassertiefe,
            Wassertemperatur,
            WaterTemp = Wassertemperatur,
            Clouds,
            Precipitation,
            Sight,
            Seegang,
            Sea = Seegang,
            Wind,
            Windspeed = Wind
        }

        /// <summary>A picture-less media attachment: file extension and data.</summary>
        public class TMultimediaItem
        {
            public string Fileextension;
            public MemoryStream Data;

            public TMultimediaItem(string fileextension, MemoryStream data)
            {
                Fileextension = fileextension;
                Data = data;
            }
        }

        public event EventHandler EventClickTripButton;
        public event EventHandler EventClickCrewButton;
        public event EventHandler EventClickSaveButton;
        public event EventHandler EventClickCancelButton;
        public event EventHandler EventClickLogentryEdit;
        public event EventHandler EventClickLogentryDelete;
        public event EventHandler EventClickPictureCapture;
        public event EventHandler EventClickPictureTrash;
        public event EventHandler EventClickMultimediaCapture;
        public event EventHandler EventClickMultimediaTrash;
        public event EventHandler EventClickAISInfo;
        public event EventHandler EventLogentryChanged;
        public event EventHandler EventLogentryImageIndexChanged;
        public event EventHandler EventAudioDeviceChanged;

        private static bool _OnScreenKeyboardIsEnabled = false;
        private int _LogentryImageIndex = -1;
        private List<MemoryStream> _LogentryImages = new List<MemoryStream>();
        private List<MemoryStream> _AddedLogentryImages = new List<MemoryStream>();
        private int _LogentryIndex = -1;
        private System.Collections.IList _Logentries = new List<object>();
        private TMultimediaItem _MultimediaItem;
        private eConsoleStyle _ConsoleStyle = eConsoleStyle.Live;
        private ePictureStyle _PictureStyle = ePictureStyle.Boat;
        private Color _ColorLive = Color.White;
        private Color _ColorView = Color.FromArgb(150, 179, 225);
        private Color _ColorEdit = Color.FromArgb(255, 255, 222);
        private Color _HeaderForeColor = Color.Empty;
        private DateTime _TripDZ = DateTime.MinValue;
        private string _NoValue = "---";

        public uc_Console()
        {
            InitializeComponent();
            RefreshConsoleStyle();
            RefreshPictureStyle();
        }

        public eConsoleStyle ConsoleStyle
        {
            get { return _ConsoleStyle; }
            set
            {
                _ConsoleStyle = value;
                RefreshConsoleStyle();
                // The archive view only shows values; nothing in it can be typed into.
                if (value == eConsoleStyle.View)
                    SetReadOnly();
            }
        }

        public ePictureStyle PictureStyle
        {
            get { return _PictureStyle; }
            set
            {
                _PictureStyle = value;
                RefreshPictureStyle();
            }
        }

        /// <summary>
        /// The live sources show their own panel; every other style shows the still picture.
        /// </summary>
        private void RefreshPictureStyle()
        {
            pnl_Lifestream.Visible = _PictureStyle == ePictureStyle.Webcam;
            pnl_Mobotix.Visible = _PictureStyle == ePictureStyle.Mobotix;
            pnl_GoFree.Visible = _PictureStyle == ePictureStyle.GoFree;
            pnl_RtspStream.Visible = _PictureStyle == ePictureStyle.RTSP || _PictureStyle == ePictureStyle.GoPro;
            pic_Image.Visible = !(pnl_Lifestream.Visible || pnl_Mobotix.Visible || pnl_GoFree.Visible || pnl_RtspStream.Visible);
        }

        public Color ColorLive
        {
            get { return _ColorLive; }
            set { _ColorLive = value; if (ConsoleStyle == eConsoleStyle.Live) SetBackgroundColor(value); }
        }

        public Color ColorView
        {
            get { return _ColorView; }
            set { _ColorView = value; if (ConsoleStyle == eConsoleStyle.View) SetBackgroundColor(value); }
        }

        public Color ColorEdit
        {
            get { return _ColorEdit; }
            set { _ColorEdit = value; if (ConsoleStyle == eConsoleStyle.Edit) SetBackgroundColor(value); }
        }

        public Color HeaderForeColor
        {
            get { return _HeaderForeColor; }
            set { _HeaderForeColor = value; SetHeaderForeColor(value); }
        }

        /// <summary>The text shown where a frame has no value.</summary>
        public string NoValue
        {
            get { return _NoValue; }
            set { _NoValue = value; }
        }

        /// <summary>
        /// In edit style the time is read back from the chosen date and the time picker; else it is the value set.
        /// </summary>
        public DateTime TripDZ
        {
            get
            {
                if (ConsoleStyle == eConsoleStyle.Edit && lst_EditDate.SelectedItem != null)
                    return DateTime.Parse(lst_EditDate.SelectedItem.ToString()).Date + dtp_EditTime.Value.TimeOfDay;
                return _TripDZ;
            }
            set
            {
                _TripDZ = value;
                lbl_TripDZ.Text = string.Format("{0:d}", value) + "  " + string.Format("{0:T}", value);
                string day = value.ToShortDateString();
                if (ComboboxContains(lst_EditDate.Items, day))
                    lst_EditDate.SelectedItem = day;
                if (value >= dtp_EditTime.MinDate && value <= dtp_EditTime.MaxDate)
                    dtp_EditTime.Value = value;
            }
        }

        public object Logevent
        {
            get { return lst_Logevent.SelectedItem; }
            set { SetListValue(lst_Logevent, lbl_Logevent, value); }
        }

        public object Clouds
        {
            get { return lst_Clouds.SelectedItem; }
            set { SetListValue(lst_Clouds, lbl_Clouds, value); }
        }

        /// <summary>Same rule as Precipitation and Sight: the label always shows the value, the list only selects its own items.</summary>
        private void SetListValue(ComboBox list, Label label, object value)
        {
            if (value != null)
            {
                if (string.IsNullOrEmpty(value.ToString()))
                    value = NoValue;
                if (ComboboxContains(list.Items, value))
                    list.SelectedItem = value;
                label.Text = value.ToString();
            }
            else
            {
                list.SelectedItem = null;
                label.Text = string.Empty;
            }
        }

        private static bool ComboboxContains(ComboBox.ObjectCollection items, object value)
        {
            foreach (object item in items)
                if (item.Equals(value))
                    return true;
            return false;
        }

        /// <summary>Without wind speed (calm or none) the wind compass shows no needle.</summary>
        private void CheckWindspeed()
        {
            fbKompassWind.ShowNeedle = inp_Windspeed.Value.HasValue && inp_Windspeed.Value.Value > 0;
        }

        public void SetCourseValue(int? course)
        {
            fbKompassCourse.Angle = course;
        }

        public void SetWindValue(int? direction, double? speed)
        {
            fbKompassWind.Angle = direction;
            inp_Windspeed.Value = speed;
        }

        /// <summary>Shows the no value marker in a frame.</summary>
        public void SetNoValue(eInputFrame frame)
        {
            switch (frame)
            {
                case eInputFrame.TripDZ: lbl_TripDZ.Text = NoValue; break;
                case eInputFrame.Logevent: Logevent = NoValue; break;
                case eInputFrame.Triplog: inp_Triplog.Value = null; break;
                case eInputFrame.Speed: inp_Speed.Value = null; break;
                case eInputFrame.Position: inp_Latitude.Value = null; inp_Longitude.Value = null; break;
                case eInputFrame.Course: fbKompassCourse.Angle = null; break;
                case eInputFrame.Luftdruck: inp_Luftdruck.Value = null; break;
                case eInputFrame.Lufttemperatur: inp_Lufttemperatur.Value = null; break;
                case eInputFrame.Wassertiefe: inp_Wassertiefe.Value = null; break;
                case eInputFrame.Wassertemperatur: inp_Wassertemperatur.Value = null; break;
                case eInputFrame.Clouds: Clouds = NoValue; break;
                case eInputFrame.Precipitation: Precipitation = NoValue; break;
                case eInputFrame.Sight: Sight = NoValue; break;
                case eInputFrame.Seegang: inp_Seegang.Value = null; break;
                case eInputFrame.Wind: SetWindValue(null, null); break;
            }
        }

        /// <summary>
        /// A value captured automatically (from NMEA or the clock) can't be typed over: the frame's inputs are
        /// locked and its header shows the progress (100 = captured).
        /// </summary>
        public void LockAutomaticCapturedValue(eInputFrame frame, int progress = 100)
        {
            SetFrameInput(frame, false);
            GetFrame(frame).Progress = progress;
        }

        /// <summary>Manual input again: the progress goes and the inputs take typing when canEdit.</summary>
        public void UnlockAutomaticCapturedValue(eInputFrame frame, bool canEdit = true)
        {
            SetFrameInput(frame, canEdit);
            GetFrame(frame).Progress = 0;
        }

        /// <summary>The course can still be typed while its automatic value builds up (progress below 100).</summary>
        public void EnableCourseInputWithProgress(int progress)
        {
            SetFrameInput(eInputFrame.Course, true);
            gbx_Course.Progress = progress;
        }

        private fbGroupBox GetFrame(eInputFrame frame)
        {
            switch (frame)
            {
                case eInputFrame.TripDZ: return gbx_TripDZ;
                case eInputFrame.Logevent: return gbx_Logevent;
                case eInputFrame.Triplog: return gbx_Triplog;
                case eInputFrame.Speed: return gbx_Speed;
                case eInputFrame.Position: return gbx_Position;
                case eInputFrame.Course: return gbx_Course;
                case eInputFrame.Luftdruck: return gbx_Luftdruck;
                case eInputFrame.Lufttemperatur: return gbx_Lufttemperatur;
                case eInputFrame.Wassertiefe: return gbx_Wassertiefe;
                case eInputFrame.Wassertemperatur: return gbx_Wassertemperatur;
                case eInputFrame.Clouds: return gbx_Clouds;
                case eInputFrame.Precipitation: return gbx_Precipitation;
                case eInputFrame.Sight: return gbx_Sight;
                case eInputFrame.Seegang: return gbx_Seegang;
                default: return gbx_Wind;
            }
        }

        private void SetFrameInput(eInputFrame frame, bool canEdit)
        {
            switch (frame)
            {
                case eInputFrame.TripDZ: lst_EditDate.Enabled = canEdit; dtp_EditTime.Enabled = canEdit; break;
                case eInputFrame.Logevent: lst_Logevent.Enabled = canEdit; break;
                case eInputFrame.Triplog: inp_Triplog.CanEdit = canEdit; break;
                case eInputFrame.Speed: inp_Speed.CanEdit = canEdit; break;
                case eInputFrame.Position: inp_Latitude.CanEdit = canEdit; inp_Longitude.CanEdit = canEdit; break;
                case eInputFrame.Course: fbKompassCourse.Enabled = canEdit; break;
                case eInputFrame.Luftdruck: inp_Luftdruck.CanEdit = canEdit; break;
                case eInputFrame.Lufttemperatur: inp_Lufttemperatur.CanEdit = canEdit; break;
                case eInputFrame.Wassertiefe: inp_Wassertiefe.CanEdit = canEdit; break;
                case eInputFrame.Wassertemperatur: inp_Wassertemperatur.CanEdit = canEdit; break;
                case eInputFrame.Clouds: lst_Clouds.Enabled = canEdit; break;
                case eInputFrame.Precipitation: lst_Precipitation.Enabled = canEdit; break;
                case eInputFrame.Sight: lst_Sight.Enabled = canEdit; break;
                case eInputFrame.Seegang: inp_Seegang.CanEdit = canEdit; break;
                case eInputFrame.Wind: fbKompassWind.Enabled = canEdit; inp_Windspeed.CanEdit = canEdit; break;
            }
        }
    }
}
