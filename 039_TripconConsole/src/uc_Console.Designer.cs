// Designer part of uc_Console: the controls that its code and TripCon (038) look up, with their handlers joined.
namespace TripconConsole
{
    partial class uc_Console
    {
        private System.ComponentModel.IContainer components = null;

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ButtonPics = new System.Windows.Forms.ImageList(this.components);
            this.ctx_AudioDevices = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.ctxTest = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.it_Column1 = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column2 = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column3 = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column4 = new System.Windows.Forms.ToolStripMenuItem();
            this.it_BackColor = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column1HeaderForeColor = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column2HeaderForeColor = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column3HeaderForeColor = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column4HeaderForeColor = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column1Fontsize = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column2Fontsize = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column3Fontsize = new System.Windows.Forms.ToolStripMenuItem();
            this.it_Column4Fontsize = new System.Windows.Forms.ToolStripMenuItem();
            this.lbl_Etappe = new System.Windows.Forms.Label();
            this.lbl_InfoEtappe = new System.Windows.Forms.Label();
            this.lbl_InfoShip = new System.Windows.Forms.Label();
            this.btn_AISInfo = new System.Windows.Forms.Button();
            this.btn_TripButton = new System.Windows.Forms.Button();
            this.gbx_TripDZ = new OBLEVIO.fbGroupBox();
            this.gbx_Logevent = new OBLEVIO.fbGroupBox();
            this.gbx_Triplog = new OBLEVIO.fbGroupBox();
            this.gbx_Speed = new OBLEVIO.fbGroupBox();
            this.gbx_Position = new OBLEVIO.fbGroupBox();
            this.gbx_Course = new OBLEVIO.fbGroupBox();
            this.gbx_Antrieb = new OBLEVIO.fbGroupBox();
            this.gbx_Luftdruck = new OBLEVIO.fbGroupBox();
            this.gbx_Lufttemperatur = new OBLEVIO.fbGroupBox();
            this.gbx_Wassertiefe = new OBLEVIO.fbGroupBox();
            this.gbx_Wassertemperatur = new OBLEVIO.fbGroupBox();
            this.gbx_Comment = new OBLEVIO.fbGroupBox();
            this.gbx_Clouds = new OBLEVIO.fbGroupBox();
            this.gbx_Precipitation = new OBLEVIO.fbGroupBox();
            this.gbx_Sight = new OBLEVIO.fbGroupBox();
            this.gbx_Crew = new OBLEVIO.fbGroupBox();
            this.gbx_Seegang = new OBLEVIO.fbGroupBox();
            this.gbx_Wind = new OBLEVIO.fbGroupBox();
            this.lbl_TripDZ = new System.Windows.Forms.Label();
            this.lst_EditDate = new System.Windows.Forms.ComboBox();
            this.dtp_EditTime = new System.Windows.Forms.DateTimePicker();
            this.lst_Logevent = new System.Windows.Forms.ComboBox();
            this.lbl_Logevent = new System.Windows.Forms.Label();
            this.inp_Triplog = new OBLEVIO.InputLabel();
            this.inp_Speed = new OBLEVIO.InputLabel();
            this.lbl_Latitude = new System.Windows.Forms.Label();
            this.inp_Latitude = new OBLEVIO.InputLabel();
            this.lbl_Longitude = new System.Windows.Forms.Label();
            this.inp_Longitude = new OBLEVIO.InputLabel();
            this.fbKompassCourse = new OBLEVIO.fbKompass();
            this.inp_Luftdruck = new OBLEVIO.InputLabel();
            this.inp_Lufttemperatur = new OBLEVIO.InputLabel();
            this.inp_Wassertiefe = new OBLEVIO.InputLabel();
            this.inp_Wassertemperatur = new OBLEVIO.InputLabel();
            this.edt_Comment = new System.Windows.Forms.TextBox();
            this.pnl_Comment = new System.Windows.Forms.Panel();
            this.lst_Clouds = new System.Windows.Forms.ComboBox();
            this.lbl_Clouds = new System.Windows.Forms.Label();
            this.lst_Precipitation = new System.Windows.Forms.ComboBox();
            this.lbl_Precipitation = new System.Windows.Forms.Label();
            this.lst_Sight = new System.Windows.Forms.ComboBox();
            this.lbl_Sight = new System.Windows.Forms.Label();
            this.btn_CrewButton = new System.Windows.Forms.Button();
            this.inp_Seegang = new OBLEVIO.InputLabel();
            this.fbKompassWind = new OBLEVIO.fbKompass();
            this.inp_Windspeed = new OBLEVIO.InputLabel();
            this.pnl_Live = new System.Windows.Forms.Panel();
            this.gbx_Picture = new OBLEVIO.fbGroupBox();
            this.pic_Image = new System.Windows.Forms.PictureBox();
            this.pnl_Lifestream = new System.Windows.Forms.Panel();
            this.pnl_RtspStream = new System.Windows.Forms.Panel();
            this.pnl_GoFree = new System.Windows.Forms.Panel();
            this.pnl_Mobotix = new System.Windows.Forms.Panel();
            this.lbl_InfoPicture = new System.Windows.Forms.Label();
            this.btn_CapturePicture = new global::OBLEVIO.ButtonDropDown.ButtonDropDown();
            this.btn_TrashPicture = new System.Windows.Forms.Button();
            this.gbx_Multimedia = new OBLEVIO.fbGroupBox();
            this.btn_CaptureMM = new System.Windows.Forms.Button();
            this.btn_TrashMM = new System.Windows.Forms.Button();
            this.gbx_LastEntry = new OBLEVIO.fbGroupBox();
            this.lbl_LastEntryTripDZ = new System.Windows.Forms.Label();
            this.lbl_LastEntryLogevent = new System.Windows.Forms.Label();
            this.gbx_WriteLogentry = new OBLEVIO.fbGroupBox();
            this.lst_LivePersons = new System.Windows.Forms.ComboBox();
            this.btn_LiveWriteLogentry = new System.Windows.Forms.Button();
            this.pnl_ViewEdit = new System.Windows.Forms.Panel();
            this.gbx_ViewPicture = new OBLEVIO.fbGroupBox();
            this.pic_ViewPic = new System.Windows.Forms.PictureBox();
            this.btn_PrevPic = new OBLEVIO.OfficeButton();
            this.btn_NextPic = new OBLEVIO.OfficeButton();
            this.gbx_ViewMultimedia = new OBLEVIO.fbGroupBox();
            this.btn_ViewPlayMultimedia = new System.Windows.Forms.Button();
            this.gbx_ViewLogEntry = new OBLEVIO.fbGroupBox();
            this.pnl_View = new System.Windows.Forms.Panel();
            this.lbl_ViewFrom = new System.Windows.Forms.Label();
            this.lbl_ViewLogWriter = new System.Windows.Forms.Label();
            this.lbl_ViewState = new System.Windows.Forms.Label();
            this.pic_ViewStatus = new System.Windows.Forms.PictureBox();
            this.lbl_ViewStatus = new System.Windows.Forms.Label();
            this.lbl_FlipThroughArchive = new System.Windows.Forms.Label();
            this.btnFirst = new OBLEVIO.OfficeButton();
            this.btnPrev = new OBLEVIO.OfficeButton();
            this.btnNext = new OBLEVIO.OfficeButton();
            this.btnLast = new OBLEVIO.OfficeButton();
            this.btn_EditLogEntry = new System.Windows.Forms.Button();
            this.btn_DeleteLogEntry = new System.Windows.Forms.Button();
            this.pnl_Edit = new System.Windows.Forms.Panel();
            this.lbl_EintragVon = new System.Windows.Forms.Label();
            this.lst_EditPersons = new System.Windows.Forms.ComboBox();
            this.btn_EditWriteLogentry = new System.Windows.Forms.Button();
            this.btn_Cancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // ButtonPics: blank placeholders under the keys the console and TripCon use
            // 
            this.ButtonPics.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit;
            this.ButtonPics.ImageSize = new System.Drawing.Size(24, 24);
            this.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia;
            this.ButtonPics.Images.Add("edit", new System.Drawing.Bitmap(24, 24));
            this.ButtonPics.Images.Add("show", new System.Drawing.Bitmap(24, 24));
            this.ButtonPics.Images.Add("recordaudio", new System.Drawing.Bitmap(24, 24));
            this.ButtonPics.Images.Add("stopaudio", new System.Drawing.Bitmap(24, 24));
            this.ButtonPics.Images.Add("playaudio", new System.Drawing.Bitmap(24, 24));
            // 
            // ctx_AudioDevices, ctxTest
            // 
            this.ctx_AudioDevices.Name = "ctx_AudioDevices";
            this.ctxTest.Name = "ctxTest";
            this.it_Column1.Name = "it_Column1";
            this.it_Column1.Text = "Column1";
            this.it_Column2.Name = "it_Column2";
            this.it_Column2.Text = "Column2";
            this.it_Column3.Name = "it_Column3";
            this.it_Column3.Text = "Column3";
            this.it_Column4.Name = "it_Column4";
            this.it_Column4.Text = "Column4";
            this.it_BackColor.Name = "it_BackColor";
            this.it_BackColor.Text = "BackColor";
            this.it_Column1HeaderForeColor.Name = "it_Column1HeaderForeColor";
            this.it_Column1HeaderForeColor.Text = "Column1HeaderForeColor";
            this.it_Column2HeaderForeColor.Name = "it_Column2HeaderForeColor";
            this.it_Column2HeaderForeColor.Text = "Column2HeaderForeColor";
            this.it_Column3HeaderForeColor.Name = "it_Column3HeaderForeColor";
            this.it_Column3HeaderForeColor.Text = "Column3HeaderForeColor";
            this.it_Column4HeaderForeColor.Name = "it_Column4HeaderForeColor";
            this.it_Column4HeaderForeColor.Text = "Column4HeaderForeColor";
            this.it_Column1Fontsize.Name = "it_Column1Fontsize";
            this.it_Column1Fontsize.Text = "Column1Fontsize";
            this.it_Column2Fontsize.Name = "it_Column2Fontsize";
            this.it_Column2Fontsize.Text = "Column2Fontsize";
            this.it_Column3Fontsize.Name = "it_Column3Fontsize";
            this.it_Column3Fontsize.Text = "Column3Fontsize";
            this.it_Column4Fontsize.Name = "it_Column4Fontsize";
            this.it_Column4Fontsize.Text = "Column4Fontsize";
            // 
            // lbl_Etappe
            // 
            this.lbl_Etappe.Location = new System.Drawing.Point(4, 6);
            this.lbl_Etappe.Name = "lbl_Etappe";
            this.lbl_Etappe.Size = new System.Drawing.Size(60, 18);
            this.lbl_Etappe.TabIndex = 0;
            this.lbl_Etappe.Text = "Etappe:";
            // 
            // lbl_InfoEtappe
            // 
            this.lbl_InfoEtappe.Location = new System.Drawing.Point(64, 6);
            this.lbl_InfoEtappe.Name = "lbl_InfoEtappe";
            this.lbl_InfoEtappe.Size = new System.Drawing.Size(330, 18);
            this.lbl_InfoEtappe.TabIndex = 1;
            // 
            // lbl_InfoShip
            // 
            this.lbl_InfoShip.Location = new System.Drawing.Point(400, 6);
            this.lbl_InfoShip.Name = "lbl_InfoShip";
            this.lbl_InfoShip.Size = new System.Drawing.Size(290, 18);
            this.lbl_InfoShip.TabIndex = 2;
            // 
            // btn_AISInfo
            // 
            this.btn_AISInfo.Location = new System.Drawing.Point(694, 2);
            this.btn_AISInfo.Name = "btn_AISInfo";
            this.btn_AISInfo.Size = new System.Drawing.Size(46, 26);
            this.btn_AISInfo.TabIndex = 3;
            this.btn_AISInfo.Text = "AIS";
            this.btn_AISInfo.Click += new System.EventHandler(this.btn_AISInfo_Click);
            // 
            // btn_TripButton
            // 
            this.btn_TripButton.Location = new System.Drawing.Point(744, 2);
            this.btn_TripButton.Name = "btn_TripButton";
            this.btn_TripButton.Size = new System.Drawing.Size(250, 26);
            this.btn_TripButton.TabIndex = 4;
            this.btn_TripButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_TripButton.Click += new System.EventHandler(this.btn_StartEndTrip_Click);
            // 
            // gbx_TripDZ
            // 
            this.gbx_TripDZ.Location = new System.Drawing.Point(0, 30);
            this.gbx_TripDZ.Name = "gbx_TripDZ";
            this.gbx_TripDZ.Size = new System.Drawing.Size(244, 66);
            this.gbx_TripDZ.TabIndex = 5;
            this.gbx_TripDZ.Text = "TripDZ";
            // 
            // gbx_Logevent
            // 
            this.gbx_Logevent.Location = new System.Drawing.Point(0, 100);
            this.gbx_Logevent.Name = "gbx_Logevent";
            this.gbx_Logevent.Size = new System.Drawing.Size(244, 56);
            this.gbx_Logevent.TabIndex = 6;
            this.gbx_Logevent.Text = "Logevent";
            // 
            // gbx_Triplog
            // 
            this.gbx_Triplog.Location = new System.Drawing.Point(0, 160);
            this.gbx_Triplog.Name = "gbx_Triplog";
            this.gbx_Triplog.Size = new System.Drawing.Size(244, 56);
            this.gbx_Triplog.TabIndex = 7;
            this.gbx_Triplog.Text = "Triplog";
            // 
            // gbx_Speed
            // 
            this.gbx_Speed.Location = new System.Drawing.Point(0, 220);
            this.gbx_Speed.Name = "gbx_Speed";
            this.gbx_Speed.Size = new System.Drawing.Size(244, 56);
            this.gbx_Speed.TabIndex = 8;
            this.gbx_Speed.Text = "Speed";
            // 
            // gbx_Position
            // 
            this.gbx_Position.Location = new System.Drawing.Point(0, 280);
            this.gbx_Position.Name = "gbx_Position";
            this.gbx_Position.Size = new System.Drawing.Size(244, 96);
            this.gbx_Position.TabIndex = 9;
            this.gbx_Position.Text = "Position";
            // 
            // gbx_Course
            // 
            this.gbx_Course.Location = new System.Drawing.Point(0, 380);
            this.gbx_Course.Name = "gbx_Course";
            this.gbx_Course.Size = new System.Drawing.Size(244, 166);
            this.gbx_Course.TabIndex = 10;
            this.gbx_Course.Text = "Course";
            // 
            // gbx_Antrieb
            // 
            this.gbx_Antrieb.Location = new System.Drawing.Point(248, 30);
            this.gbx_Antrieb.Name = "gbx_Antrieb";
            this.gbx_Antrieb.Size = new System.Drawing.Size(244, 106);
            this.gbx_Antrieb.TabIndex = 11;
            this.gbx_Antrieb.Text = "Antrieb";
            // 
            // gbx_Luftdruck
            // 
            this.gbx_Luftdruck.Location = new System.Drawing.Point(248, 140);
            this.gbx_Luftdruck.Name = "gbx_Luftdruck";
            this.gbx_Luftdruck.Size = new System.Drawing.Size(244, 56);
            this.gbx_Luftdruck.TabIndex = 12;
            this.gbx_Luftdruck.Text = "Luftdruck";
            // 
            // gbx_Lufttemperatur
            // 
            this.gbx_Lufttemperatur.Location = new System.Drawing.Point(248, 200);
            this.gbx_Lufttemperatur.Name = "gbx_Lufttemperatur";
            this.gbx_Lufttemperatur.Size = new System.Drawing.Size(244, 56);
            this.gbx_Lufttemperatur.TabIndex = 13;
            this.gbx_Lufttemperatur.Text = "Lufttemperatur";
            // 
            // gbx_Wassertiefe
            // 
            this.gbx_Wassertiefe.Location = new System.Drawing.Point(248, 260);
            this.gbx_Wassertiefe.Name = "gbx_Wassertiefe";
            this.gbx_Wassertiefe.Size = new System.Drawing.Size(244, 56);
            this.gbx_Wassertiefe.TabIndex = 14;
            this.gbx_Wassertiefe.Text = "Wassertiefe";
            // 
            // gbx_Wassertemperatur
            // 
            this.gbx_Wassertemperatur.Location = new System.Drawing.Point(248, 320);
            this.gbx_Wassertemperatur.Name = "gbx_Wassertemperatur";
            this.gbx_Wassertemperatur.Size = new System.Drawing.Size(244, 56);
            this.gbx_Wassertemperatur.TabIndex = 15;
            this.gbx_Wassertemperatur.Text = "Wassertemperatur";
            // 
            // gbx_Comment
            // 
            this.gbx_Comment.Location = new System.Drawing.Point(248, 380);
            this.gbx_Comment.Name = "gbx_Comment";
            this.gbx_Comment.Size = new System.Drawing.Size(244, 166);
            this.gbx_Comment.TabIndex = 16;
            this.gbx_Comment.Text = "Comment";
            // 
            // gbx_Clouds
            // 
            this.gbx_Clouds.Location = new System.Drawing.Point(496, 30);
            this.gbx_Clouds.Name = "gbx_Clouds";
            this.gbx_Clouds.Size = new System.Drawing.Size(244, 56);
            this.gbx_Clouds.TabIndex = 17;
            this.gbx_Clouds.Text = "Clouds";
            // 
            // gbx_Precipitation
            // 
            this.gbx_Precipitation.Location = new System.Drawing.Point(496, 90);
            this.gbx_Precipitation.Name = "gbx_Precipitation";
            this.gbx_Precipitation.Size = new System.Drawing.Size(244, 56);
            this.gbx_Precipitation.TabIndex = 18;
            this.gbx_Precipitation.Text = "Precipitation";
            // 
            // gbx_Sight
            // 
            this.gbx_Sight.Location = new System.Drawing.Point(496, 150);
            this.gbx_Sight.Name = "gbx_Sight";
            this.gbx_Sight.Size = new System.Drawing.Size(244, 56);
            this.gbx_Sight.TabIndex = 19;
            this.gbx_Sight.Text = "Sight";
            // 
            // gbx_Crew
            // 
            this.gbx_Crew.Location = new System.Drawing.Point(496, 210);
            this.gbx_Crew.Name = "gbx_Crew";
            this.gbx_Crew.Size = new System.Drawing.Size(244, 56);
            this.gbx_Crew.TabIndex = 20;
            this.gbx_Crew.Text = "Crew";
            // 
            // gbx_Seegang
            // 
            this.gbx_Seegang.Location = new System.Drawing.Point(496, 270);
            this.gbx_Seegang.Name = "gbx_Seegang";
            this.gbx_Seegang.Size = new System.Drawing.Size(244, 56);
            this.gbx_Seegang.TabIndex = 21;
            this.gbx_Seegang.Text = "Seegang";
            // 
            // gbx_Wind
            // 
            this.gbx_Wind.Location = new System.Drawing.Point(496, 330);
            this.gbx_Wind.Name = "gbx_Wind";
            this.gbx_Wind.Size = new System.Drawing.Size(244, 216);
            this.gbx_Wind.TabIndex = 22;
            this.gbx_Wind.Text = "Wind";
            // 
            // lbl_TripDZ
            // 
            this.lbl_TripDZ.Location = new System.Drawing.Point(8, 24);
            this.lbl_TripDZ.Name = "lbl_TripDZ";
            this.lbl_TripDZ.Size = new System.Drawing.Size(228, 22);
            this.lbl_TripDZ.TabIndex = 23;
            // 
            // lst_EditDate
            // 
            this.lst_EditDate.Location = new System.Drawing.Point(8, 24);
            this.lst_EditDate.Name = "lst_EditDate";
            this.lst_EditDate.Size = new System.Drawing.Size(120, 23);
            this.lst_EditDate.TabIndex = 24;
            this.lst_EditDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            // 
            // dtp_EditTime
            // 
            this.dtp_EditTime.Location = new System.Drawing.Point(132, 24);
            this.dtp_EditTime.Name = "dtp_EditTime";
            this.dtp_EditTime.Size = new System.Drawing.Size(104, 23);
            this.dtp_EditTime.TabIndex = 25;
            this.dtp_EditTime.Format = System.Windows.Forms.DateTimePickerFormat.Time;
            this.dtp_EditTime.ShowUpDown = true;
            // 
            // lst_Logevent
            // 
            this.lst_Logevent.Location = new System.Drawing.Point(8, 24);
            this.lst_Logevent.Name = "lst_Logevent";
            this.lst_Logevent.Size = new System.Drawing.Size(228, 23);
            this.lst_Logevent.TabIndex = 26;
            this.lst_Logevent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.lst_Logevent.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.lst_Logevent_KeyPress);
            // 
            // lbl_Logevent
            // 
            this.lbl_Logevent.Location = new System.Drawing.Point(8, 24);
            this.lbl_Logevent.Name = "lbl_Logevent";
            this.lbl_Logevent.Size = new System.Drawing.Size(228, 22);
            this.lbl_Logevent.TabIndex = 27;
            // 
            // inp_Triplog
            // 
            this.inp_Triplog.DecimalCount = ((byte)(1));
            this.inp_Triplog.Location = new System.Drawing.Point(8, 24);
            this.inp_Triplog.MaxValue = double.MaxValue;
            this.inp_Triplog.Name = "inp_Triplog";
            this.inp_Triplog.Size = new System.Drawing.Size(228, 28);
            this.inp_Triplog.SmallChange = new decimal(new int[] { 1, 0, 0, 65536 });
            this.inp_Triplog.TabIndex = 28;
            this.inp_Triplog.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Triplog.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // inp_Speed
            // 
            this.inp_Speed.Location = new System.Drawing.Point(8, 24);
            this.inp_Speed.Name = "inp_Speed";
            this.inp_Speed.Size = new System.Drawing.Size(228, 28);
            this.inp_Speed.TabIndex = 29;
            this.inp_Speed.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Speed.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // lbl_Latitude
            // 
            this.lbl_Latitude.Location = new System.Drawing.Point(8, 26);
            this.lbl_Latitude.Name = "lbl_Latitude";
            this.lbl_Latitude.Size = new System.Drawing.Size(40, 22);
            this.lbl_Latitude.TabIndex = 30;
            // 
            // inp_Latitude
            // 
            this.inp_Latitude.Location = new System.Drawing.Point(48, 24);
            this.inp_Latitude.Name = "inp_Latitude";
            this.inp_Latitude.Size = new System.Drawing.Size(150, 28);
            this.inp_Latitude.TabIndex = 31;
            this.inp_Latitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Latitude.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            this.inp_Latitude.TempValueArt = OBLEVIO.InputLabel.TTempValueArt.Latitude;
            // 
            // lbl_Longitude
            // 
            this.lbl_Longitude.Location = new System.Drawing.Point(8, 60);
            this.lbl_Longitude.Name = "lbl_Longitude";
            this.lbl_Longitude.Size = new System.Drawing.Size(40, 22);
            this.lbl_Longitude.TabIndex = 32;
            // 
            // inp_Longitude
            // 
            this.inp_Longitude.Location = new System.Drawing.Point(48, 58);
            this.inp_Longitude.Name = "inp_Longitude";
            this.inp_Longitude.Size = new System.Drawing.Size(150, 28);
            this.inp_Longitude.TabIndex = 33;
            this.inp_Longitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Longitude.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            this.inp_Longitude.TempValueArt = OBLEVIO.InputLabel.TTempValueArt.Longitude;
            // 
            // fbKompassCourse
            // 
            this.fbKompassCourse.Location = new System.Drawing.Point(42, 22);
            this.fbKompassCourse.Name = "fbKompassCourse";
            this.fbKompassCourse.Size = new System.Drawing.Size(140, 140);
            this.fbKompassCourse.TabIndex = 34;
            // 
            // inp_Luftdruck
            // 
            this.inp_Luftdruck.Location = new System.Drawing.Point(8, 24);
            this.inp_Luftdruck.Name = "inp_Luftdruck";
            this.inp_Luftdruck.Size = new System.Drawing.Size(228, 28);
            this.inp_Luftdruck.TabIndex = 35;
            this.inp_Luftdruck.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Luftdruck.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // inp_Lufttemperatur
            // 
            this.inp_Lufttemperatur.Location = new System.Drawing.Point(8, 24);
            this.inp_Lufttemperatur.Name = "inp_Lufttemperatur";
            this.inp_Lufttemperatur.Size = new System.Drawing.Size(228, 28);
            this.inp_Lufttemperatur.TabIndex = 36;
            this.inp_Lufttemperatur.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Lufttemperatur.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // inp_Wassertiefe
            // 
            this.inp_Wassertiefe.Location = new System.Drawing.Point(8, 24);
            this.inp_Wassertiefe.Name = "inp_Wassertiefe";
            this.inp_Wassertiefe.Size = new System.Drawing.Size(228, 28);
            this.inp_Wassertiefe.TabIndex = 37;
            this.inp_Wassertiefe.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Wassertiefe.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // inp_Wassertemperatur
            // 
            this.inp_Wassertemperatur.Location = new System.Drawing.Point(8, 24);
            this.inp_Wassertemperatur.Name = "inp_Wassertemperatur";
            this.inp_Wassertemperatur.Size = new System.Drawing.Size(228, 28);
            this.inp_Wassertemperatur.TabIndex = 38;
            this.inp_Wassertemperatur.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Wassertemperatur.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // edt_Comment
            // 
            this.edt_Comment.Location = new System.Drawing.Point(8, 22);
            this.edt_Comment.Name = "edt_Comment";
            this.edt_Comment.Size = new System.Drawing.Size(228, 140);
            this.edt_Comment.TabIndex = 39;
            this.edt_Comment.Multiline = true;
            this.edt_Comment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.edt_Comment.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // pnl_Comment
            // 
            this.pnl_Comment.Location = new System.Drawing.Point(8, 22);
            this.pnl_Comment.Name = "pnl_Comment";
            this.pnl_Comment.Size = new System.Drawing.Size(228, 140);
            this.pnl_Comment.TabIndex = 40;
            // 
            // lst_Clouds
            // 
            this.lst_Clouds.Location = new System.Drawing.Point(8, 24);
            this.lst_Clouds.Name = "lst_Clouds";
            this.lst_Clouds.Size = new System.Drawing.Size(228, 23);
            this.lst_Clouds.TabIndex = 41;
            this.lst_Clouds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            // 
            // lbl_Clouds
            // 
            this.lbl_Clouds.Location = new System.Drawing.Point(8, 24);
            this.lbl_Clouds.Name = "lbl_Clouds";
            this.lbl_Clouds.Size = new System.Drawing.Size(228, 22);
            this.lbl_Clouds.TabIndex = 42;
            // 
            // lst_Precipitation
            // 
            this.lst_Precipitation.Location = new System.Drawing.Point(8, 24);
            this.lst_Precipitation.Name = "lst_Precipitation";
            this.lst_Precipitation.Size = new System.Drawing.Size(228, 23);
            this.lst_Precipitation.TabIndex = 43;
            this.lst_Precipitation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            // 
            // lbl_Precipitation
            // 
            this.lbl_Precipitation.Location = new System.Drawing.Point(8, 24);
            this.lbl_Precipitation.Name = "lbl_Precipitation";
            this.lbl_Precipitation.Size = new System.Drawing.Size(228, 22);
            this.lbl_Precipitation.TabIndex = 44;
            // 
            // lst_Sight
            // 
            this.lst_Sight.Location = new System.Drawing.Point(8, 24);
            this.lst_Sight.Name = "lst_Sight";
            this.lst_Sight.Size = new System.Drawing.Size(228, 23);
            this.lst_Sight.TabIndex = 45;
            this.lst_Sight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            // 
            // lbl_Sight
            // 
            this.lbl_Sight.Location = new System.Drawing.Point(8, 24);
            this.lbl_Sight.Name = "lbl_Sight";
            this.lbl_Sight.Size = new System.Drawing.Size(228, 22);
            this.lbl_Sight.TabIndex = 46;
            // 
            // btn_CrewButton
            // 
            this.btn_CrewButton.Location = new System.Drawing.Point(8, 22);
            this.btn_CrewButton.Name = "btn_CrewButton";
            this.btn_CrewButton.Size = new System.Drawing.Size(228, 28);
            this.btn_CrewButton.TabIndex = 47;
            this.btn_CrewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_CrewButton.Click += new System.EventHandler(this.btn_CrewButton_Click);
            // 
            // inp_Seegang
            // 
            this.inp_Seegang.Location = new System.Drawing.Point(8, 24);
            this.inp_Seegang.Name = "inp_Seegang";
            this.inp_Seegang.Size = new System.Drawing.Size(228, 28);
            this.inp_Seegang.TabIndex = 48;
            this.inp_Seegang.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Seegang.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            // 
            // fbKompassWind
            // 
            this.fbKompassWind.Location = new System.Drawing.Point(42, 22);
            this.fbKompassWind.Name = "fbKompassWind";
            this.fbKompassWind.Size = new System.Drawing.Size(140, 140);
            this.fbKompassWind.TabIndex = 49;
            // 
            // inp_Windspeed
            // 
            this.inp_Windspeed.Location = new System.Drawing.Point(8, 168);
            this.inp_Windspeed.Name = "inp_Windspeed";
            this.inp_Windspeed.Size = new System.Drawing.Size(228, 28);
            this.inp_Windspeed.TabIndex = 50;
            this.inp_Windspeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.inp_Windspeed.Enter += new System.EventHandler(this.KeyboardInputControl_Enter);
            this.inp_Windspeed.ValueChanged += new OBLEVIO.InputLabel.ValueChangedEventHandler(this.inp_Windspeed_ValueChanged);
            // 
            // pnl_Live
            // 
            this.pnl_Live.Location = new System.Drawing.Point(744, 30);
            this.pnl_Live.Name = "pnl_Live";
            this.pnl_Live.Size = new System.Drawing.Size(250, 520);
            this.pnl_Live.TabIndex = 51;
            // 
            // gbx_Picture
            // 
            this.gbx_Picture.Location = new System.Drawing.Point(0, 0);
            this.gbx_Picture.Name = "gbx_Picture";
            this.gbx_Picture.Size = new System.Drawing.Size(250, 236);
            this.gbx_Picture.TabIndex = 52;
            this.gbx_Picture.Text = "Picture";
            // 
            // pic_Image
            // 
            this.pic_Image.Location = new System.Drawing.Point(8, 22);
            this.pic_Image.Name = "pic_Image";
            this.pic_Image.Size = new System.Drawing.Size(234, 170);
            this.pic_Image.TabIndex = 53;
            this.pic_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            // 
            // pnl_Lifestream
            // 
            this.pnl_Lifestream.Location = new System.Drawing.Point(8, 22);
            this.pnl_Lifestream.Name = "pnl_Lifestream";
            this.pnl_Lifestream.Size = new System.Drawing.Size(234, 170);
            this.pnl_Lifestream.TabIndex = 54;
            this.pnl_Lifestream.Visible = false;
            // 
            // pnl_RtspStream
            // 
            this.pnl_RtspStream.Location = new System.Drawing.Point(8, 22);
            this.pnl_RtspStream.Name = "pnl_RtspStream";
            this.pnl_RtspStream.Size = new System.Drawing.Size(234, 170);
            this.pnl_RtspStream.TabIndex = 55;
            this.pnl_RtspStream.Visible = false;
            // 
            // pnl_GoFree
            // 
            this.pnl_GoFree.Location = new System.Drawing.Point(8, 22);
            this.pnl_GoFree.Name = "pnl_GoFree";
            this.pnl_GoFree.Size = new System.Drawing.Size(234, 170);
            this.pnl_GoFree.TabIndex = 56;
            this.pnl_GoFree.Visible = false;
            // 
            // pnl_Mobotix
            // 
            this.pnl_Mobotix.Location = new System.Drawing.Point(8, 22);
            this.pnl_Mobotix.Name = "pnl_Mobotix";
            this.pnl_Mobotix.Size = new System.Drawing.Size(234, 170);
            this.pnl_Mobotix.TabIndex = 57;
            this.pnl_Mobotix.Visible = false;
            // 
            // lbl_InfoPicture
            // 
            this.lbl_InfoPicture.Location = new System.Drawing.Point(8, 22);
            this.lbl_InfoPicture.Name = "lbl_InfoPicture";
            this.lbl_InfoPicture.Size = new System.Drawing.Size(234, 20);
            this.lbl_InfoPicture.TabIndex = 58;
            this.lbl_InfoPicture.Visible = false;
            // 
            // btn_CapturePicture
            // 
            this.btn_CapturePicture.Location = new System.Drawing.Point(8, 198);
            this.btn_CapturePicture.Name = "btn_CapturePicture";
            this.btn_CapturePicture.Size = new System.Drawing.Size(150, 30);
            this.btn_CapturePicture.TabIndex = 59;
            this.btn_CapturePicture.ButtonClick += new OBLEVIO.ButtonDropDown.MClick(this.btn_CapturePicture_ButtonClick);
            // 
            // btn_TrashPicture
            // 
            this.btn_TrashPicture.Location = new System.Drawing.Point(162, 198);
            this.btn_TrashPicture.Name = "btn_TrashPicture";
            this.btn_TrashPicture.Size = new System.Drawing.Size(80, 30);
            this.btn_TrashPicture.TabIndex = 60;
            this.btn_TrashPicture.Click += new System.EventHandler(this.btn_TrashPicture_Click);
            // 
            // gbx_Multimedia
            // 
            this.gbx_Multimedia.Location = new System.Drawing.Point(0, 240);
            this.gbx_Multimedia.Name = "gbx_Multimedia";
            this.gbx_Multimedia.Size = new System.Drawing.Size(250, 66);
            this.gbx_Multimedia.TabIndex = 61;
            this.gbx_Multimedia.Text = "Multimedia";
            // 
            // btn_CaptureMM
            // 
            this.btn_CaptureMM.Location = new System.Drawing.Point(8, 26);
            this.btn_CaptureMM.Name = "btn_CaptureMM";
            this.btn_CaptureMM.Size = new System.Drawing.Size(150, 30);
            this.btn_CaptureMM.TabIndex = 62;
            this.btn_CaptureMM.Click += new System.EventHandler(this.btn_CaptureMM_Click);
            // 
            // btn_TrashMM
            // 
            this.btn_TrashMM.Location = new System.Drawing.Point(162, 26);
            this.btn_TrashMM.Name = "btn_TrashMM";
            this.btn_TrashMM.Size = new System.Drawing.Size(80, 30);
            this.btn_TrashMM.TabIndex = 63;
            this.btn_TrashMM.Click += new System.EventHandler(this.btn_TrashMM_Click);
            // 
            // gbx_LastEntry
            // 
            this.gbx_LastEntry.Location = new System.Drawing.Point(0, 310);
            this.gbx_LastEntry.Name = "gbx_LastEntry";
            this.gbx_LastEntry.Size = new System.Drawing.Size(250, 80);
            this.gbx_LastEntry.TabIndex = 64;
            this.gbx_LastEntry.Text = "LastEntry";
            // 
            // lbl_LastEntryTripDZ
            // 
            this.lbl_LastEntryTripDZ.Location = new System.Drawing.Point(8, 24);
            this.lbl_LastEntryTripDZ.Name = "lbl_LastEntryTripDZ";
            this.lbl_LastEntryTripDZ.Size = new System.Drawing.Size(234, 20);
            this.lbl_LastEntryTripDZ.TabIndex = 65;
            // 
            // lbl_LastEntryLogevent
            // 
            this.lbl_LastEntryLogevent.Location = new System.Drawing.Point(8, 48);
            this.lbl_LastEntryLogevent.Name = "lbl_LastEntryLogevent";
            this.lbl_LastEntryLogevent.Size = new System.Drawing.Size(234, 20);
            this.lbl_LastEntryLogevent.TabIndex = 66;
            // 
            // gbx_WriteLogentry
            // 
            this.gbx_WriteLogentry.Location = new System.Drawing.Point(0, 394);
            this.gbx_WriteLogentry.Name = "gbx_WriteLogentry";
            this.gbx_WriteLogentry.Size = new System.Drawing.Size(250, 126);
            this.gbx_WriteLogentry.TabIndex = 67;
            this.gbx_WriteLogentry.Text = "WriteLogentry";
            // 
            // lst_LivePersons
            // 
            this.lst_LivePersons.Location = new System.Drawing.Point(8, 26);
            this.lst_LivePersons.Name = "lst_LivePersons";
            this.lst_LivePersons.Size = new System.Drawing.Size(234, 23);
            this.lst_LivePersons.TabIndex = 68;
            this.lst_LivePersons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            // 
            // btn_LiveWriteLogentry
            // 
            this.btn_LiveWriteLogentry.Location = new System.Drawing.Point(8, 60);
            this.btn_LiveWriteLogentry.Name = "btn_LiveWriteLogentry";
            this.btn_LiveWriteLogentry.Size = new System.Drawing.Size(234, 56);
            this.btn_LiveWriteLogentry.TabIndex = 69;
            this.btn_LiveWriteLogentry.ImageList = this.ButtonPics;
            this.btn_LiveWriteLogentry.Click += new System.EventHandler(this.btn_LiveWriteLogentry_Click);
            // 
            // pnl_ViewEdit
            // 
            this.pnl_ViewEdit.Location = new System.Drawing.Point(744, 30);
            this.pnl_ViewEdit.Name = "pnl_ViewEdit";
            this.pnl_ViewEdit.Size = new System.Drawing.Size(250, 520);
            this.pnl_ViewEdit.TabIndex = 70;
            this.pnl_ViewEdit.Visible = false;
            // 
            // gbx_ViewPicture
            // 
            this.gbx_ViewPicture.Location = new System.Drawing.Point(0, 0);
            this.gbx_ViewPicture.Name = "gbx_ViewPicture";
            this.gbx_ViewPicture.Size = new System.Drawing.Size(250, 236);
            this.gbx_ViewPicture.TabIndex = 71;
            this.gbx_ViewPicture.Text = "ViewPicture";
            // 
            // pic_ViewPic
            // 
            this.pic_ViewPic.Location = new System.Drawing.Point(8, 22);
            this.pic_ViewPic.Name = "pic_ViewPic";
            this.pic_ViewPic.Size = new System.Drawing.Size(234, 170);
            this.pic_ViewPic.TabIndex = 72;
            this.pic_ViewPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.pic_ViewPic.MouseDown += new System.Windows.Forms.MouseEventHandler(this.pic_ViewPic_MouseDown);
            // 
            // btn_PrevPic
            // 
            this.btn_PrevPic.Location = new System.Drawing.Point(8, 198);
            this.btn_PrevPic.Name = "btn_PrevPic";
            this.btn_PrevPic.Size = new System.Drawing.Size(40, 30);
            this.btn_PrevPic.TabIndex = 73;
            this.btn_PrevPic.Text = "<";
            this.btn_PrevPic.OB_Pressed += new OBLEVIO.OfficeButton.OB_PressedEventHandler(this.btn_PrevPic_OB_Pressed);
            // 
            // btn_NextPic
            // 
            this.btn_NextPic.Location = new System.Drawing.Point(202, 198);
            this.btn_NextPic.Name = "btn_NextPic";
            this.btn_NextPic.Size = new System.Drawing.Size(40, 30);
            this.btn_NextPic.TabIndex = 74;
            this.btn_NextPic.Text = ">";
            this.btn_NextPic.OB_Pressed += new OBLEVIO.OfficeButton.OB_PressedEventHandler(this.btn_NextPic_OB_Pressed);
            // 
            // gbx_ViewMultimedia
            // 
            this.gbx_ViewMultimedia.Location = new System.Drawing.Point(0, 240);
            this.gbx_ViewMultimedia.Name = "gbx_ViewMultimedia";
            this.gbx_ViewMultimedia.Size = new System.Drawing.Size(250, 66);
            this.gbx_ViewMultimedia.TabIndex = 75;
            this.gbx_ViewMultimedia.Text = "ViewMultimedia";
            // 
            // btn_ViewPlayMultimedia
            // 
            this.btn_ViewPlayMultimedia.Location = new System.Drawing.Point(8, 26);
            this.btn_ViewPlayMultimedia.Name = "btn_ViewPlayMultimedia";
            this.btn_ViewPlayMultimedia.Size = new System.Drawing.Size(234, 30);
            this.btn_ViewPlayMultimedia.TabIndex = 76;
            this.btn_ViewPlayMultimedia.Enabled = false;
            this.btn_ViewPlayMultimedia.Click += new System.EventHandler(this.btn_ViewPlayMultimedia_Click);
            // 
            // gbx_ViewLogEntry
            // 
            this.gbx_ViewLogEntry.Location = new System.Drawing.Point(0, 310);
            this.gbx_ViewLogEntry.Name = "gbx_ViewLogEntry";
            this.gbx_ViewLogEntry.Size = new System.Drawing.Size(250, 210);
            this.gbx_ViewLogEntry.TabIndex = 77;
            this.gbx_ViewLogEntry.Text = "ViewLogEntry";
            // 
            // pnl_View
            // 
            this.pnl_View.Location = new System.Drawing.Point(4, 20);
            this.pnl_View.Name = "pnl_View";
            this.pnl_View.Size = new System.Drawing.Size(242, 186);
            this.pnl_View.TabIndex = 78;
            // 
            // lbl_ViewFrom
            // 
            this.lbl_ViewFrom.Location = new System.Drawing.Point(4, 4);
            this.lbl_ViewFrom.Name = "lbl_ViewFrom";
            this.lbl_ViewFrom.Size = new System.Drawing.Size(60, 20);
            this.lbl_ViewFrom.TabIndex = 79;
            // 
            // lbl_ViewLogWriter
            // 
            this.lbl_ViewLogWriter.Location = new System.Drawing.Point(64, 4);
            this.lbl_ViewLogWriter.Name = "lbl_ViewLogWriter";
            this.lbl_ViewLogWriter.Size = new System.Drawing.Size(174, 20);
            this.lbl_ViewLogWriter.TabIndex = 80;
            // 
            // lbl_ViewState
            // 
            this.lbl_ViewState.Location = new System.Drawing.Point(4, 28);
            this.lbl_ViewState.Name = "lbl_ViewState";
            this.lbl_ViewState.Size = new System.Drawing.Size(60, 20);
            this.lbl_ViewState.TabIndex = 81;
            // 
            // pic_ViewStatus
            // 
            this.pic_ViewStatus.Location = new System.Drawing.Point(64, 26);
            this.pic_ViewStatus.Name = "pic_ViewStatus";
            this.pic_ViewStatus.Size = new System.Drawing.Size(24, 24);
            this.pic_ViewStatus.TabIndex = 82;
            this.pic_ViewStatus.Visible = false;
            // 
            // lbl_ViewStatus
            // 
            this.lbl_ViewStatus.Location = new System.Drawing.Point(92, 28);
            this.lbl_ViewStatus.Name = "lbl_ViewStatus";
            this.lbl_ViewStatus.Size = new System.Drawing.Size(146, 20);
            this.lbl_ViewStatus.TabIndex = 83;
            // 
            // lbl_FlipThroughArchive
            // 
            this.lbl_FlipThroughArchive.Location = new System.Drawing.Point(4, 56);
            this.lbl_FlipThroughArchive.Name = "lbl_FlipThroughArchive";
            this.lbl_FlipThroughArchive.Size = new System.Drawing.Size(234, 20);
            this.lbl_FlipThroughArchive.TabIndex = 84;
            // 
            // btnFirst
            // 
            this.btnFirst.Location = new System.Drawing.Point(4, 80);
            this.btnFirst.Name = "btnFirst";
            this.btnFirst.Size = new System.Drawing.Size(56, 30);
            this.btnFirst.TabIndex = 85;
            this.btnFirst.Text = "|<";
            this.btnFirst.Enabled = false;
            this.btnFirst.OB_Pressed += new OBLEVIO.OfficeButton.OB_PressedEventHandler(this.btnFirst_OB_Pressed);
            // 
            // btnPrev
            // 
            this.btnPrev.Location = new System.Drawing.Point(64, 80);
            this.btnPrev.Name = "btnPrev";
            this.btnPrev.Size = new System.Drawing.Size(56, 30);
            this.btnPrev.TabIndex = 86;
            this.btnPrev.Text = "<";
            this.btnPrev.Enabled = false;
            this.btnPrev.OB_Pressed += new OBLEVIO.OfficeButton.OB_PressedEventHandler(this.btnPrev_OB_Pressed);
            // 
            // btnNext
            // 
            this.btnNext.Location = new System.Drawing.Point(124, 80);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(56, 30);
            this.btnNext.TabIndex = 87;
            this.btnNext.Text = ">";
            this.btnNext.Enabled = false;
            this.btnNext.OB_Pressed += new OBLEVIO.OfficeButton.OB_PressedEventHandler(this.btnNext_OB_Pressed);
            // 
            // btnLast
            // 
            this.btnLast.Location = new System.Drawing.Point(184, 80);
            this.btnLast.Name = "btnLast";
            this.btnLast.Size = new System.Drawing.Size(56, 30);
            this.btnLast.TabIndex = 88;
            this.btnLast.Text = ">|";
            this.btnLast.Enabled = false;
            this.btnLast.OB_Pressed += new OBLEVIO.OfficeButton.OB_PressedEventHandler(this.btnLast_OB_Pressed);
            // 
            // btn_EditLogEntry
            // 
            this.btn_EditLogEntry.Location = new System.Drawing.Point(4, 120);
            this.btn_EditLogEntry.Name = "btn_EditLogEntry";
            this.btn_EditLogEntry.Size = new System.Drawing.Size(115, 56);
            this.btn_EditLogEntry.TabIndex = 89;
            this.btn_EditLogEntry.Enabled = false;
            this.btn_EditLogEntry.Click += new System.EventHandler(this.btn_EditLogEntry_Click);
            // 
            // btn_DeleteLogEntry
            // 
            this.btn_DeleteLogEntry.Location = new System.Drawing.Point(123, 120);
            this.btn_DeleteLogEntry.Name = "btn_DeleteLogEntry";
            this.btn_DeleteLogEntry.Size = new System.Drawing.Size(115, 56);
            this.btn_DeleteLogEntry.TabIndex = 90;
            this.btn_DeleteLogEntry.Click += new System.EventHandler(this.btn_DeleteLogEntry_Click);
            // 
            // pnl_Edit
            // 
            this.pnl_Edit.Location = new System.Drawing.Point(4, 20);
            this.pnl_Edit.Name = "pnl_Edit";
            this.pnl_Edit.Size = new System.Drawing.Size(242, 186);
            this.pnl_Edit.TabIndex = 91;
            this.pnl_Edit.Visible = false;
            // 
            // lbl_EintragVon
            // 
            this.lbl_EintragVon.Location = new System.Drawing.Point(4, 6);
            this.lbl_EintragVon.Name = "lbl_EintragVon";
            this.lbl_EintragVon.Size = new System.Drawing.Size(234, 20);
            this.lbl_EintragVon.TabIndex = 92;
            // 
            // lst_EditPersons
            // 
            this.lst_EditPersons.Location = new System.Drawing.Point(4, 28);
            this.lst_EditPersons.Name = "lst_EditPersons";
            this.lst_EditPersons.Size = new System.Drawing.Size(234, 23);
            this.lst_EditPersons.TabIndex = 93;
            this.lst_EditPersons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            // 
            // btn_EditWriteLogentry
            // 
            this.btn_EditWriteLogentry.Location = new System.Drawing.Point(4, 60);
            this.btn_EditWriteLogentry.Name = "btn_EditWriteLogentry";
            this.btn_EditWriteLogentry.Size = new System.Drawing.Size(234, 56);
            this.btn_EditWriteLogentry.TabIndex = 94;
            this.btn_EditWriteLogentry.ImageList = this.ButtonPics;
            this.btn_EditWriteLogentry.Click += new System.EventHandler(this.btn_EditWriteLogentry_Click);
            // 
            // btn_Cancel
            // 
            this.btn_Cancel.Location = new System.Drawing.Point(4, 122);
            this.btn_Cancel.Name = "btn_Cancel";
            this.btn_Cancel.Size = new System.Drawing.Size(234, 56);
            this.btn_Cancel.TabIndex = 95;
            this.btn_Cancel.Click += new System.EventHandler(this.btn_Cancel_Click);
            // 
            // control tree
            // 
            this.gbx_TripDZ.Controls.Add(this.lbl_TripDZ);
            this.gbx_TripDZ.Controls.Add(this.lst_EditDate);
            this.gbx_TripDZ.Controls.Add(this.dtp_EditTime);
            this.gbx_Logevent.Controls.Add(this.lst_Logevent);
            this.gbx_Logevent.Controls.Add(this.lbl_Logevent);
            this.gbx_Triplog.Controls.Add(this.inp_Triplog);
            this.gbx_Speed.Controls.Add(this.inp_Speed);
            this.gbx_Position.Controls.Add(this.lbl_Latitude);
            this.gbx_Position.Controls.Add(this.inp_Latitude);
            this.gbx_Position.Controls.Add(this.lbl_Longitude);
            this.gbx_Position.Controls.Add(this.inp_Longitude);
            this.gbx_Course.Controls.Add(this.fbKompassCourse);
            this.gbx_Luftdruck.Controls.Add(this.inp_Luftdruck);
            this.gbx_Lufttemperatur.Controls.Add(this.inp_Lufttemperatur);
            this.gbx_Wassertiefe.Controls.Add(this.inp_Wassertiefe);
            this.gbx_Wassertemperatur.Controls.Add(this.inp_Wassertemperatur);
            this.gbx_Comment.Controls.Add(this.edt_Comment);
            this.gbx_Comment.Controls.Add(this.pnl_Comment);
            this.gbx_Clouds.Controls.Add(this.lst_Clouds);
            this.gbx_Clouds.Controls.Add(this.lbl_Clouds);
            this.gbx_Precipitation.Controls.Add(this.lst_Precipitation);
            this.gbx_Precipitation.Controls.Add(this.lbl_Precipitation);
            this.gbx_Sight.Controls.Add(this.lst_Sight);
            this.gbx_Sight.Controls.Add(this.lbl_Sight);
            this.gbx_Crew.Controls.Add(this.btn_CrewButton);
            this.gbx_Seegang.Controls.Add(this.inp_Seegang);
            this.gbx_Wind.Controls.Add(this.fbKompassWind);
            this.gbx_Wind.Controls.Add(this.inp_Windspeed);
            this.pnl_Live.Controls.Add(this.gbx_Picture);
            this.pnl_Live.Controls.Add(this.gbx_Multimedia);
            this.pnl_Live.Controls.Add(this.gbx_LastEntry);
            this.pnl_Live.Controls.Add(this.gbx_WriteLogentry);
            this.gbx_Picture.Controls.Add(this.pic_Image);
            this.gbx_Picture.Controls.Add(this.pnl_Lifestream);
            this.gbx_Picture.Controls.Add(this.pnl_RtspStream);
            this.gbx_Picture.Controls.Add(this.pnl_GoFree);
            this.gbx_Picture.Controls.Add(this.pnl_Mobotix);
            this.gbx_Picture.Controls.Add(this.lbl_InfoPicture);
            this.gbx_Picture.Controls.Add(this.btn_CapturePicture);
            this.gbx_Picture.Controls.Add(this.btn_TrashPicture);
            this.gbx_Multimedia.Controls.Add(this.btn_CaptureMM);
            this.gbx_Multimedia.Controls.Add(this.btn_TrashMM);
            this.gbx_LastEntry.Controls.Add(this.lbl_LastEntryTripDZ);
            this.gbx_LastEntry.Controls.Add(this.lbl_LastEntryLogevent);
            this.gbx_WriteLogentry.Controls.Add(this.lst_LivePersons);
            this.gbx_WriteLogentry.Controls.Add(this.btn_LiveWriteLogentry);
            this.pnl_ViewEdit.Controls.Add(this.gbx_ViewPicture);
            this.pnl_ViewEdit.Controls.Add(this.gbx_ViewMultimedia);
            this.pnl_ViewEdit.Controls.Add(this.gbx_ViewLogEntry);
            this.gbx_ViewPicture.Controls.Add(this.pic_ViewPic);
            this.gbx_ViewPicture.Controls.Add(this.btn_PrevPic);
            this.gbx_ViewPicture.Controls.Add(this.btn_NextPic);
            this.gbx_ViewMultimedia.Controls.Add(this.btn_ViewPlayMultimedia);
            this.gbx_ViewLogEntry.Controls.Add(this.pnl_View);
            this.gbx_ViewLogEntry.Controls.Add(this.pnl_Edit);
            this.pnl_View.Controls.Add(this.lbl_ViewFrom);
            this.pnl_View.Controls.Add(this.lbl_ViewLogWriter);
            this.pnl_View.Controls.Add(this.lbl_ViewState);
            this.pnl_View.Controls.Add(this.pic_ViewStatus);
            this.pnl_View.Controls.Add(this.lbl_ViewStatus);
            this.pnl_View.Controls.Add(this.lbl_FlipThroughArchive);
            this.pnl_View.Controls.Add(this.btnFirst);
            this.pnl_View.Controls.Add(this.btnPrev);
            this.pnl_View.Controls.Add(this.btnNext);
            this.pnl_View.Controls.Add(this.btnLast);
            this.pnl_View.Controls.Add(this.btn_EditLogEntry);
            this.pnl_View.Controls.Add(this.btn_DeleteLogEntry);
            this.pnl_Edit.Controls.Add(this.lbl_EintragVon);
            this.pnl_Edit.Controls.Add(this.lst_EditPersons);
            this.pnl_Edit.Controls.Add(this.btn_EditWriteLogentry);
            this.pnl_Edit.Controls.Add(this.btn_Cancel);
            // 
            // uc_Console
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lbl_Etappe);
            this.Controls.Add(this.lbl_InfoEtappe);
            this.Controls.Add(this.lbl_InfoShip);
            this.Controls.Add(this.btn_AISInfo);
            this.Controls.Add(this.btn_TripButton);
            this.Controls.Add(this.gbx_TripDZ);
            this.Controls.Add(this.gbx_Logevent);
            this.Controls.Add(this.gbx_Triplog);
            this.Controls.Add(this.gbx_Speed);
            this.Controls.Add(this.gbx_Position);
            this.Controls.Add(this.gbx_Course);
            this.Controls.Add(this.gbx_Antrieb);
            this.Controls.Add(this.gbx_Luftdruck);
            this.Controls.Add(this.gbx_Lufttemperatur);
            this.Controls.Add(this.gbx_Wassertiefe);
            this.Controls.Add(this.gbx_Wassertemperatur);
            this.Controls.Add(this.gbx_Comment);
            this.Controls.Add(this.gbx_Clouds);
            this.Controls.Add(this.gbx_Precipitation);
            this.Controls.Add(this.gbx_Sight);
            this.Controls.Add(this.gbx_Crew);
            this.Controls.Add(this.gbx_Seegang);
            this.Controls.Add(this.gbx_Wind);
            this.Controls.Add(this.pnl_Live);
            this.Controls.Add(this.pnl_ViewEdit);
            this.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.MinimumSize = new System.Drawing.Size(1000, 555);
            this.Name = "uc_Console";
            this.Size = new System.Drawing.Size(1000, 555);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ImageList ButtonPics;
        private System.Windows.Forms.ContextMenuStrip ctx_AudioDevices;
        private System.Windows.Forms.ContextMenuStrip ctxTest;
        private System.Windows.Forms.ToolStripMenuItem it_Column1;
        private System.Windows.Forms.ToolStripMenuItem it_Column2;
        private System.Windows.Forms.ToolStripMenuItem it_Column3;
        private System.Windows.Forms.ToolStripMenuItem it_Column4;
        private System.Windows.Forms.ToolStripMenuItem it_BackColor;
        private System.Windows.Forms.ToolStripMenuItem it_Column1HeaderForeColor;
        private System.Windows.Forms.ToolStripMenuItem it_Column2HeaderForeColor;
        private System.Windows.Forms.ToolStripMenuItem it_Column3HeaderForeColor;
        private System.Windows.Forms.ToolStripMenuItem it_Column4HeaderForeColor;
        private System.Windows.Forms.ToolStripMenuItem it_Column1Fontsize;
        private System.Windows.Forms.ToolStripMenuItem it_Column2Fontsize;
        private System.Windows.Forms.ToolStripMenuItem it_Column3Fontsize;
        private System.Windows.Forms.ToolStripMenuItem it_Column4Fontsize;
        public System.Windows.Forms.Label lbl_Etappe;
        public System.Windows.Forms.Label lbl_InfoEtappe;
        public System.Windows.Forms.Label lbl_InfoShip;
        public System.Windows.Forms.Button btn_AISInfo;
        public System.Windows.Forms.Button btn_TripButton;
        public OBLEVIO.fbGroupBox gbx_TripDZ;
        public OBLEVIO.fbGroupBox gbx_Logevent;
        public OBLEVIO.fbGroupBox gbx_Triplog;
        public OBLEVIO.fbGroupBox gbx_Speed;
        public OBLEVIO.fbGroupBox gbx_Position;
        public OBLEVIO.fbGroupBox gbx_Course;
        public OBLEVIO.fbGroupBox gbx_Antrieb;
        public OBLEVIO.fbGroupBox gbx_Luftdruck;
        public OBLEVIO.fbGroupBox gbx_Lufttemperatur;
        public OBLEVIO.fbGroupBox gbx_Wassertiefe;
        public OBLEVIO.fbGroupBox gbx_Wassertemperatur;
        public OBLEVIO.fbGroupBox gbx_Comment;
        public OBLEVIO.fbGroupBox gbx_Clouds;
        public OBLEVIO.fbGroupBox gbx_Precipitation;
        public OBLEVIO.fbGroupBox gbx_Sight;
        public OBLEVIO.fbGroupBox gbx_Crew;
        public OBLEVIO.fbGroupBox gbx_Seegang;
        public OBLEVIO.fbGroupBox gbx_Wind;
        public System.Windows.Forms.Label lbl_TripDZ;
        public System.Windows.Forms.ComboBox lst_EditDate;
        public System.Windows.Forms.DateTimePicker dtp_EditTime;
        public System.Windows.Forms.ComboBox lst_Logevent;
        public System.Windows.Forms.Label lbl_Logevent;
        public OBLEVIO.InputLabel inp_Triplog;
        public OBLEVIO.InputLabel inp_Speed;
        public System.Windows.Forms.Label lbl_Latitude;
        public OBLEVIO.InputLabel inp_Latitude;
        public System.Windows.Forms.Label lbl_Longitude;
        public OBLEVIO.InputLabel inp_Longitude;
        public OBLEVIO.fbKompass fbKompassCourse;
        public OBLEVIO.InputLabel inp_Luftdruck;
        public OBLEVIO.InputLabel inp_Lufttemperatur;
        public OBLEVIO.InputLabel inp_Wassertiefe;
        public OBLEVIO.InputLabel inp_Wassertemperatur;
        public System.Windows.Forms.TextBox edt_Comment;
        public System.Windows.Forms.Panel pnl_Comment;
        public System.Windows.Forms.ComboBox lst_Clouds;
        public System.Windows.Forms.Label lbl_Clouds;
        public System.Windows.Forms.ComboBox lst_Precipitation;
        public System.Windows.Forms.Label lbl_Precipitation;
        public System.Windows.Forms.ComboBox lst_Sight;
        public System.Windows.Forms.Label lbl_Sight;
        public System.Windows.Forms.Button btn_CrewButton;
        public OBLEVIO.InputLabel inp_Seegang;
        public OBLEVIO.fbKompass fbKompassWind;
        public OBLEVIO.InputLabel inp_Windspeed;
        public System.Windows.Forms.Panel pnl_Live;
        public OBLEVIO.fbGroupBox gbx_Picture;
        public System.Windows.Forms.PictureBox pic_Image;
        public System.Windows.Forms.Panel pnl_Lifestream;
        public System.Windows.Forms.Panel pnl_RtspStream;
        public System.Windows.Forms.Panel pnl_GoFree;
        public System.Windows.Forms.Panel pnl_Mobotix;
        public System.Windows.Forms.Label lbl_InfoPicture;
        public global::OBLEVIO.ButtonDropDown.ButtonDropDown btn_CapturePicture;
        public System.Windows.Forms.Button btn_TrashPicture;
        public OBLEVIO.fbGroupBox gbx_Multimedia;
        public System.Windows.Forms.Button btn_CaptureMM;
        public System.Windows.Forms.Button btn_TrashMM;
        public OBLEVIO.fbGroupBox gbx_LastEntry;
        public System.Windows.Forms.Label lbl_LastEntryTripDZ;
        public System.Windows.Forms.Label lbl_LastEntryLogevent;
        public OBLEVIO.fbGroupBox gbx_WriteLogentry;
        public System.Windows.Forms.ComboBox lst_LivePersons;
        public System.Windows.Forms.Button btn_LiveWriteLogentry;
        public System.Windows.Forms.Panel pnl_ViewEdit;
        public OBLEVIO.fbGroupBox gbx_ViewPicture;
        public System.Windows.Forms.PictureBox pic_ViewPic;
        public OBLEVIO.OfficeButton btn_PrevPic;
        public OBLEVIO.OfficeButton btn_NextPic;
        public OBLEVIO.fbGroupBox gbx_ViewMultimedia;
        public System.Windows.Forms.Button btn_ViewPlayMultimedia;
        public OBLEVIO.fbGroupBox gbx_ViewLogEntry;
        public System.Windows.Forms.Panel pnl_View;
        public System.Windows.Forms.Label lbl_ViewFrom;
        public System.Windows.Forms.Label lbl_ViewLogWriter;
        public System.Windows.Forms.Label lbl_ViewState;
        public System.Windows.Forms.PictureBox pic_ViewStatus;
        public System.Windows.Forms.Label lbl_ViewStatus;
        public System.Windows.Forms.Label lbl_FlipThroughArchive;
        public OBLEVIO.OfficeButton btnFirst;
        public OBLEVIO.OfficeButton btnPrev;
        public OBLEVIO.OfficeButton btnNext;
        public OBLEVIO.OfficeButton btnLast;
        public System.Windows.Forms.Button btn_EditLogEntry;
        public System.Windows.Forms.Button btn_DeleteLogEntry;
        public System.Windows.Forms.Panel pnl_Edit;
        public System.Windows.Forms.Label lbl_EintragVon;
        public System.Windows.Forms.ComboBox lst_EditPersons;
        public System.Windows.Forms.Button btn_EditWriteLogentry;
        public System.Windows.Forms.Button btn_Cancel;
    }
}
