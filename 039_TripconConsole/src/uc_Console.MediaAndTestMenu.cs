/*
 * Backs the console control's picture viewer, multimedia playback, log-entry navigation buttons
 * and a test context menu for header colors and font sizes, and provides Clear, label visibility
 * and disposal. Pictures come from two lists: LogentryImages, which are already stored, and
 * AddedLogentryImages, which are appended later. LogentryImageIndex counts across both lists in
 * that order, and ShowLogentryImage turns that index into button states and the shown picture. The
 * test menu is built once by CreateTestMenu; each generated item keeps its parent menu item in
 * Tag, so ColorChanged and FontsizeChanged can tell which group of group boxes to restyle.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using OBLEVIO;

namespace TripconConsole
{
    public partial class uc_Console : UserControl
    {
        /// <summary>
        /// The item whose data the play button writes to a temporary file and opens; the button is
        /// enabled only while an item is set.
        /// </summary>
        public TMultimediaItem MultimediaItem
        {
            get
            {
                return _MultimediaItem;
            }
            set
            {
                if ((value == null))
                    this.btn_ViewPlayMultimedia.Enabled = false;
                else
                    this.btn_ViewPlayMultimedia.Enabled = true;
                this._MultimediaItem = value;
            }
        }

        /// <summary>
        /// Only raises the trash event; any removal of the multimedia item is left to whoever
        /// subscribes.
        /// </summary>
        private void btn_TrashMM_Click(object sender, EventArgs e)
        {
            OnMultimediaTrashClick(btn_TrashMM);
        }

        /// <summary>
        /// Copies the delegate to a local before the null check, so a handler removed between the
        /// check and the call cannot cause a null reference.
        /// </summary>
        protected void OnMultimediaTrashClick(object sender)
        {
            EventHandler h = EventClickMultimediaTrash;
            if (h != null)
                h(sender, EventArgs.Empty);
        }

        private void btn_ViewPlayMultimedia_Click(object sender, EventArgs e)
        {
            OnMultimediaPlayClick(btn_ViewPlayMultimedia);
        }

        /// <summary>
        /// Ignores the sender and plays directly instead of raising an event, unlike the trash
        /// path.
        /// </summary>
        protected void OnMultimediaPlayClick(object sender)
        {
            PlayMultimedia();
        }

        private void btn_PrevPic_OB_Pressed(object sender, OfficeButtonEventArgs e)
        {
            OnPicturePrevClick(btn_PrevPic);
        }

        /// <summary>
        /// Steps one picture back and redraws; ShowLogentryImage disables this button at index 0,
        /// so a click normally cannot go below zero.
        /// </summary>
        protected void OnPicturePrevClick(object sender)
        {
            LogentryImageIndex--;
            ShowLogentryImage();
        }

        private void btn_NextPic_OB_Pressed(object sender, OfficeButtonEventArgs e)
        {
            OnPictureNextClick(btn_NextPic);
        }

        /// <summary>
        /// Steps one picture forward; ShowLogentryImage disables the next button on the last
        /// picture, e.g. at index 4 when LogentryImageCount is 5.
        /// </summary>
        protected void OnPictureNextClick(object sender)
        {
            LogentryImageIndex++;
            ShowLogentryImage();
        }

        /// <summary>
        /// Raises EventLogentryImageIndexChanged with the given sender; nothing else happens here.
        /// </summary>
        protected void OnLogentryImageIndexChanged(object sender)
        {
            EventHandler h = EventLogentryImageIndexChanged;
            if (h != null)
                h(sender, EventArgs.Empty);
        }

        /// <summary>
        /// Sets the prev/next buttons from LogentryImageIndex and LogentryImageCount, then finds
        /// the picture across both lists. Example: 2 stored and 3 added pictures, index 3: it is
        /// not below 2, and 3 - 2 = 1 is within the added list, so AddedLogentryImages[1] is shown.
        /// </summary>
        private void ShowLogentryImage()
        {
            if (LogentryImageCount > 0)
            {
                // Past the first picture, going back is always possible; going forward depends on
                // whether the last index, LogentryImageCount - 1, has been reached.
                if (LogentryImageIndex > 0)
                {
                    btn_PrevPic.Enabled = true;
                    btn_NextPic.Enabled = LogentryImageIndex < LogentryImageCount - 1;
                }
                else
                {
                    // This branch also covers index -1: with 3 pictures, -1 < 2 enables next, so
                    // the user can step onto picture 0.
                    btn_NextPic.Enabled = LogentryImageIndex < LogentryImageCount - 1;
                    if (btn_NextPic.Enabled)
                        btn_NextPic.Focus();
                    btn_PrevPic.Enabled = false;
                }
                // A negative index shows no picture. An index beyond both lists matches neither
                // branch and leaves the current picture in place.
                if (LogentryImageIndex >= 0)
                {
                    if (LogentryImageIndex <= LogentryImages.Count - 1)
                    {
                        pic_ViewPic.Image = this.GetImageFromStream(LogentryImages[LogentryImageIndex]);
                    }
                    else if (LogentryImageIndex - LogentryImages.Count <= AddedLogentryImages.Count - 1)
                    {
                        pic_ViewPic.Image = this.GetImageFromStream(AddedLogentryImages[LogentryImageIndex - LogentryImages.Count]);
                    }
                }
                else
                    pic_ViewPic.Image = null;
            }
            else
            {
                // No pictures at all: both buttons are off and the viewer is emptied whatever the
                // index is.
                btn_PrevPic.Enabled = false;
                btn_NextPic.Enabled = false;
                pic_ViewPic.Image = null;
            }
        }

        /// <summary>
        /// Passes the original sender and event args straight on to EventLogentryChanged
        /// subscribers.
        /// </summary>
        protected void OnSelectedLogentryChanged(object sender, EventArgs e)
        {
            EventHandler h = this.EventLogentryChanged;
            if ((h != null))
                h(sender, e);
        }

        /// <summary>
        /// These four handlers only change LogentryIndex; button states and the shown entry follow
        /// from that property.
        /// </summary>
        private void btnFirst_OB_Pressed(object sender, OfficeButtonEventArgs e)
        {
                LogentryIndex = 0;
        }

        private void btnPrev_OB_Pressed(object sender, OfficeButtonEventArgs e)
        {
            LogentryIndex--;
        }

        private void btnNext_OB_Pressed(object sender, OfficeButtonEventArgs e)
        {
            LogentryIndex++;
        }

        private void btnLast_OB_Pressed(object sender, OfficeButtonEventArgs e)
        {
            // With an empty Logentries list this sets -1, the same value Clear uses for "no
            // entry".
            LogentryIndex = this.Logentries.Count - 1;
        }

        /// <summary>
        /// Derives the navigation buttons from LogentryIndex. With 3 entries: index -1 hides the
        /// status picture and disables everything; index 0 disables first/prev and enables
        /// next/last; index 2 enables first/prev and disables next/last.
        /// </summary>
        private void UpdateRecorderButtonEnabledState()
        {
            this.pic_ViewStatus.Visible = this.LogentryIndex >= 0;
            this.btn_EditLogEntry.Enabled = this.LogentryIndex >= 0;
            this.btnFirst.Enabled = this.LogentryIndex > 0;
            this.btnPrev.Enabled = btnFirst.Enabled;
            // The second operand keeps next/last off at index -1, where -1 < Count - 1 alone would
            // otherwise be true.
            this.btnNext.Enabled = this.LogentryIndex < (this.Logentries.Count - 1) & !(this.LogentryIndex < 0);
            this.btnLast.Enabled = btnNext.Enabled;
        }

        /// <summary>
        /// Left-click on a shown picture opens it in the shell's default viewer, through a
        /// temporary file.
        /// </summary>
        private void pic_ViewPic_MouseDown(object sender, MouseEventArgs e)
        {
            PictureBox p = ((PictureBox)(sender));
            if (((e.Button == MouseButtons.Left) && (p.Image != null)))
            {
                // A new GUID per click makes the file name unique, so earlier copies are never
                // overwritten; the .jpg ending chooses the program the shell starts.
                string stFilename = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString()) + ".jpg";
                ((System.Drawing.Bitmap)(p.Image)).Save(stFilename);
                System.Diagnostics.Process.Start(stFilename);
            }
        }

        /// <summary>
        /// Appends the new streams after any earlier additions and jumps to the last combined
        /// picture. Example: 2 stored, 1 added before, 2 new gives index 2 + 3 - 1 = 4.
        /// ShowLogentryImage is not called directly here.
        /// </summary>
        public void AddLogentryImages(List<MemoryStream> Images)
        {
            this.AddedLogentryImages.AddRange(Images);
            this.LogentryImageIndex = this.LogentryImages.Count + this.AddedLogentryImages.Count - 1;
        }

        /// <summary>
        /// Removes the picture at LogentryImageIndex from whichever list it falls in, using the
        /// same split as ShowLogentryImage, then steps back one and redraws.
        /// </summary>
        public void RemoveCurrentLogentryImage()
        {
            if (LogentryImageIndex >= 0 && LogentryImageIndex <= LogentryImages.Count - 1)
                LogentryImages.RemoveAt(LogentryImageIndex);
            else if (LogentryImageIndex >= 0 && LogentryImageIndex - LogentryImages.Count <= AddedLogentryImages.Count - 1)
                AddedLogentryImages.RemoveAt(LogentryImageIndex - LogentryImages.Count);
            // The index is lowered even when nothing was removed, and removing picture 0 leaves
            // -1, so no picture is shown afterwards.
            LogentryImageIndex--;
            ShowLogentryImage();
        }

        /// <summary>
        /// Returns null for a null stream or for data that cannot be decoded as an image; the
        /// exception is swallowed and the viewer just shows nothing.
        /// </summary>
        private Image GetImageFromStream(MemoryStream stream)
        {
            Image temp_Image = null;
            if ((stream != null))
                try
                {
                    temp_Image = Image.FromStream(stream);
                }
                catch (Exception)
                {
                }
            return temp_Image;
        }

        /// <summary>
        /// Writes the item's data to a GUID-named temporary file that keeps the item's extension,
        /// then lets the shell open it with the associated program.
        /// </summary>
        private void PlayMultimedia()
        {
            if (MultimediaItem != null)
            {
                // Fileextension is joined after a dot, so it is expected to carry no leading dot
                // of its own.
                string stFilename = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() + "." + MultimediaItem.Fileextension);
                FileStream fs = new FileStream(stFilename, FileMode.Create);
                if ((fs != null))
                {
                    try
                    {
                        // With null Data the file is still created, empty, and is still opened
                        // below.
                        if ((MultimediaItem.Data != null))
                            MultimediaItem.Data.WriteTo(fs);
                    }
                    finally
                    {
                        fs.Close();
                        fs.Dispose();
                    }
                }
                // Opening happens only after the stream is closed, so the started program can read
                // the complete file.
                if (File.Exists(stFilename))
                    System.Diagnostics.Process.Start(stFilename);
            }
        }

        /// <summary>
        /// Re-runs CheckWindspeed on every change of the wind speed input.
        /// </summary>
        private void inp_Windspeed_ValueChanged(object Sender, EventArgs e)
        {
            CheckWindspeed();
        }




        /// <summary>
        /// Called by the color items made in AddMenuColorItem. The item's own ForeColor is the
        /// chosen color, and its Tag is the parent menu item, which picks the target group.
        /// </summary>
        private void ColorChanged(object sender, EventArgs e)
        {
            ToolStripMenuItem item = ((ToolStripMenuItem)(sender));
            ToolStripMenuItem parentitem = ((ToolStripMenuItem)(item.Tag));
            Color newColor = (item.ForeColor);
            // Column 1 is the trip, log event, triplog, speed, position and course group boxes;
            // the other columns follow the same pattern with their own boxes.
            if (this.it_Column1HeaderForeColor.Equals(parentitem))
            {
                this.gbx_TripDZ.ForeColor = newColor;
                this.gbx_Logevent.ForeColor = newColor;
                this.gbx_Triplog.ForeColor = newColor;
                this.gbx_Speed.ForeColor = newColor;
                this.gbx_Position.ForeColor = newColor;
                this.gbx_Course.ForeColor = newColor;
            }
            if (this.it_Column2HeaderForeColor.Equals(parentitem))
            {
                this.gbx_Antrieb.ForeColor = newColor;
                this.gbx_Luftdruck.ForeColor = newColor;
                this.gbx_Lufttemperatur.ForeColor = newColor;
                this.gbx_Wassertiefe.ForeColor = newColor;
                this.gbx_Wassertemperatur.ForeColor = newColor;
                this.gbx_Comment.ForeColor = newColor;
            }
            if (this.it_Column3HeaderForeColor.Equals(parentitem))
            {
                this.gbx_Clouds.ForeColor = newColor;
                this.gbx_Precipitation.ForeColor = newColor;
                this.gbx_Sight.ForeColor = newColor;
                this.gbx_Crew.ForeColor = newColor;
                this.gbx_Seegang.ForeColor = newColor;
                this.gbx_Wind.ForeColor = newColor;
            }
            if (this.it_Column4HeaderForeColor.Equals(parentitem))
            {
                this.gbx_ViewPicture.ForeColor = newColor;
                this.gbx_ViewMultimedia.ForeColor = newColor;
                this.gbx_ViewLogEntry.ForeColor = newColor;
            }
            // The background entry sets all three mode colors at once, so live, view and edit
            // modes end up with the same color.
            if (this.it_BackColor.Equals(parentitem))
            {
                ColorLive = newColor;
                ColorView = newColor;
                ColorEdit = newColor;
            }
        }

        /// <summary>
        /// Same dispatch as ColorChanged, keyed on the font size parents. The Font object of the
        /// clicked menu item is assigned itself, shared by the item and every box in the group.
        /// </summary>
        private void FontsizeChanged(object sender, EventArgs e)
        {
            ToolStripMenuItem item = ((ToolStripMenuItem)(sender));
            ToolStripMenuItem parentitem = ((ToolStripMenuItem)(item.Tag));
            Font newFont = (item.Font);
            if (this.it_Column1Fontsize.Equals(parentitem))
            {
                this.gbx_TripDZ.Font = newFont;
                this.gbx_Logevent.Font = newFont;
                this.gbx_Triplog.Font = newFont;
                this.gbx_Speed.Font = newFont;
                this.gbx_Position.Font = newFont;
                this.gbx_Course.Font = newFont;
            }
            if (this.it_Column2Fontsize.Equals(parentitem))
            {
                this.gbx_Antrieb.Font = newFont;
                this.gbx_Luftdruck.Font = newFont;
                this.gbx_Lufttemperatur.Font = newFont;
                this.gbx_Wassertiefe.Font = newFont;
                this.gbx_Wassertemperatur.Font = newFont;
                this.gbx_Comment.Font = newFont;
            }
            if (this.it_Column3Fontsize.Equals(parentitem))
            {
                this.gbx_Clouds.Font = newFont;
                this.gbx_Precipitation.Font = newFont;
                this.gbx_Sight.Font = newFont;
                this.gbx_Crew.Font = newFont;
                this.gbx_Seegang.Font = newFont;
                this.gbx_Wind.Font = newFont;
            }
            if (this.it_Column4Fontsize.Equals(parentitem))
            {
                this.gbx_ViewPicture.Font = newFont;
                this.gbx_ViewMultimedia.Font = newFont;
                this.gbx_ViewLogEntry.Font = newFont;
            }
        }

        /// <summary>
        /// Builds the menu tree: five top entries, four column submenus each with a color and a
        /// size branch, and the background color branch. Each call appends another full set of
        /// items, so it is meant to run once.
        /// </summary>
        private void CreateTestMenu()
        {
            this.ctxTest.Items.AddRange(new ToolStripItem[]
                {
                this.it_Column1,
                this.it_Column2,
                this.it_Column3,
                this.it_Column4,
                this.it_BackColor
                    });
            this.it_Column1.DropDownItems.AddRange(new ToolStripItem[]
                {
                this.it_Column1HeaderForeColor,
                this.it_Column1Fontsize
                    });
            this.it_Column2.DropDownItems.AddRange(new ToolStripItem[]
                {
                this.it_Column2HeaderForeColor,
                this.it_Column2Fontsize
                    });
            this.it_Column3.DropDownItems.AddRange(new ToolStripItem[]
                {
                this.it_Column3HeaderForeColor,
                this.it_Column3Fontsize
                    });
            this.it_Column4.DropDownItems.AddRange(new ToolStripItem[]
                {
                this.it_Column4HeaderForeColor,
                this.it_Column4Fontsize
                    });
            AddColorItems(this.it_Column1HeaderForeColor);
            AddColorItems(this.it_Column2HeaderForeColor);
            AddColorItems(this.it_Column3HeaderForeColor);
            AddColorItems(this.it_Column4HeaderForeColor);
            AddFontsizeItems(this.it_Column1Fontsize);
            AddFontsizeItems(this.it_Column2Fontsize);
            AddFontsizeItems(this.it_Column3Fontsize);
            AddFontsizeItems(this.it_Column4Fontsize);
            AddColorItems(this.it_BackColor);
            // Only the Antrieb group box gets this menu, so right-clicking there is the only way
            // in.
            this.gbx_Antrieb.ContextMenuStrip = this.ctxTest;
        }

        /// <summary>
        /// Adds 33 SystemColors and 56 ProfessionalColors entries under the parent, each shown in
        /// its own color and labelled with its property name.
        /// </summary>
        private void AddColorItems(ToolStripMenuItem parent)
        {
            AddMenuColorItem(parent, (SystemColors.ActiveBorder), "ActiveBorder");
            AddMenuColorItem(parent, (SystemColors.ActiveCaption), "ActiveCaption");
            AddMenuColorItem(parent, (SystemColors.ActiveCaptionText), "ActiveCaptionText");
            AddMenuColorItem(parent, (SystemColors.AppWorkspace), "AppWorkspace");
            AddMenuColorItem(parent, (SystemColors.ButtonFace), "ButtonFace");
            AddMenuColorItem(parent, (SystemColors.ButtonHighlight), "ButtonHighlight");
            AddMenuColorItem(parent, (SystemColors.ButtonShadow), "ButtonShadow");
            AddMenuColorItem(parent, (SystemColors.Control), "Control");
            AddMenuColorItem(parent, (SystemColors.ControlDark), "ControlDark");
            AddMenuColorItem(parent, (SystemColors.ControlDarkDark), "ControlDarkDark");
            AddMenuColorItem(parent, (SystemColors.ControlLight), "ControlLight");
            AddMenuColorItem(parent, (SystemColors.ControlLightLight), "ControlLightLight");
            AddMenuColorItem(parent, (SystemColors.ControlText), "ControlText");
            AddMenuColorItem(parent, (SystemColors.Desktop), "Desktop");
            AddMenuColorItem(parent, (SystemColors.GradientActiveCaption), "GradientActiveCaption");
            AddMenuColorItem(parent, (SystemColors.GradientInactiveCaption), "GradientInactiveCaption");
            AddMenuColorItem(parent, (SystemColors.GrayText), "GrayText");
            AddMenuColorItem(parent, (SystemColors.Highlight), "Highlight");
            AddMenuColorItem(parent, (SystemColors.HighlightText), "HighlightText");
            AddMenuColorItem(parent, (SystemColors.HotTrack), "HotTrack");
            AddMenuColorItem(parent, (SystemColors.InactiveBorder), "InactiveBorder");
            AddMenuColorItem(parent, (SystemColors.InactiveCaption), "InactiveCaption");
            AddMenuColorItem(parent, (SystemColors.InactiveCaptionText), "InactiveCaptionText");
            AddMenuColorItem(parent, (SystemColors.Info), "Info");
            AddMenuColorItem(parent, (SystemColors.InfoText), "InfoText");
            AddMenuColorItem(parent, (SystemColors.Menu), "Menu");
            AddMenuColorItem(parent, (SystemColors.MenuBar), "MenuBar");
            AddMenuColorItem(parent, (SystemColors.MenuHighlight), "MenuHighlight");
            AddMenuColorItem(parent, (SystemColors.MenuText), "MenuText");
            AddMenuColorItem(parent, (SystemColors.ScrollBar), "ScrollBar");
            AddMenuColorItem(parent, (SystemColors.Window), "Window");
            AddMenuColorItem(parent, (SystemColors.WindowFrame), "WindowFrame");
            AddMenuColorItem(parent, (SystemColors.WindowText), "WindowText");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonCheckedGradientBegin), "ButtonCheckedGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonCheckedGradientEnd), "ButtonCheckedGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonCheckedGradientMiddle), "ButtonCheckedGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonCheckedHighlight), "ButtonCheckedHighlight");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonCheckedHighlightBorder), "ButtonCheckedHighlightBorder");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonPressedBorder), "ButtonPressedBorder");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonPressedGradientBegin), "ButtonPressedGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonPressedGradientEnd), "ButtonPressedGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonPressedGradientMiddle), "ButtonPressedGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonPressedHighlight), "ButtonPressedHighlight");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonPressedHighlightBorder), "ButtonPressedHighlightBorder");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonSelectedBorder), "ButtonSelectedBorder");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonSelectedGradientBegin), "ButtonSelectedGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonSelectedGradientEnd), "ButtonSelectedGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonSelectedGradientMiddle), "ButtonSelectedGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonSelectedHighlight), "ButtonSelectedHighlight");
            AddMenuColorItem(parent, (ProfessionalColors.ButtonSelectedHighlightBorder), "ButtonSelectedHighlightBorder");
            AddMenuColorItem(parent, (ProfessionalColors.CheckBackground), "CheckBackground");
            AddMenuColorItem(parent, (ProfessionalColors.CheckPressedBackground), "CheckPressedBackground");
            AddMenuColorItem(parent, (ProfessionalColors.CheckSelectedBackground), "CheckSelectedBackground");
            AddMenuColorItem(parent, (ProfessionalColors.GripDark), "GripDark");
            AddMenuColorItem(parent, (ProfessionalColors.GripLight), "GripLight");
            AddMenuColorItem(parent, (ProfessionalColors.ImageMarginGradientBegin), "ImageMarginGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ImageMarginGradientEnd), "ImageMarginGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ImageMarginGradientMiddle), "ImageMarginGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.ImageMarginRevealedGradientBegin), "ImageMarginRevealedGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ImageMarginRevealedGradientEnd), "ImageMarginRevealedGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ImageMarginRevealedGradientMiddle), "ImageMarginRevealedGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.MenuBorder), "MenuBorder");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemBorder), "MenuItemBorder");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemPressedGradientBegin), "MenuItemPressedGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemPressedGradientEnd), "MenuItemPressedGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemPressedGradientMiddle), "MenuItemPressedGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemSelected), "MenuItemSelected");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemSelectedGradientBegin), "MenuItemSelectedGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.MenuItemSelectedGradientEnd), "MenuItemSelectedGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.MenuStripGradientBegin), "MenuStripGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.MenuStripGradientEnd), "MenuStripGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.OverflowButtonGradientBegin), "OverflowButtonGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.OverflowButtonGradientEnd), "OverflowButtonGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.OverflowButtonGradientMiddle), "OverflowButtonGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.RaftingContainerGradientBegin), "RaftingContainerGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.RaftingContainerGradientEnd), "RaftingContainerGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.SeparatorDark), "SeparatorDark");
            AddMenuColorItem(parent, (ProfessionalColors.SeparatorLight), "SeparatorLight");
            AddMenuColorItem(parent, (ProfessionalColors.StatusStripGradientBegin), "StatusStripGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.StatusStripGradientEnd), "StatusStripGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripBorder), "ToolStripBorder");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripContentPanelGradientBegin), "ToolStripContentPanelGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripContentPanelGradientEnd), "ToolStripContentPanelGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripDropDownBackground), "ToolStripDropDownBackground");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripGradientBegin), "ToolStripGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripGradientEnd), "ToolStripGradientEnd");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripGradientMiddle), "ToolStripGradientMiddle");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripPanelGradientBegin), "ToolStripPanelGradientBegin");
            AddMenuColorItem(parent, (ProfessionalColors.ToolStripPanelGradientEnd), "ToolStripPanelGradientEnd");
        }

        /// <summary>
        /// Three Arial sizes in points; their captions are rounded in AddMenuFontsizeItem.
        /// </summary>
        private void AddFontsizeItems(ToolStripMenuItem parent)
        {
            AddMenuFontsizeItem(parent, (8.25f));
            AddMenuFontsizeItem(parent, (9f));
            AddMenuFontsizeItem(parent, (9.75f));
        }

        /// <summary>
        /// The parent is stored in Tag because ColorChanged compares it to the known parents to
        /// decide what to restyle.
        /// </summary>
        private void AddMenuColorItem(ToolStripMenuItem Parent, Color cl, string name)
        {
            ToolStripMenuItem item = new ToolStripMenuItem(name);
            item.Tag = (Parent);
            item.Click += new EventHandler(ColorChanged);
            item.ForeColor = (cl);
            Parent.DropDownItems.Add(item);
        }

        /// <summary>
        /// Captions are rounded sizes: 8.25 gives "Arial 8", 9 gives "Arial 9", 9.75 gives "Arial
        /// 10". The item is drawn in the font it applies.
        /// </summary>
        private void AddMenuFontsizeItem(ToolStripMenuItem Parent, float Fontsize)
        {
            ToolStripMenuItem item = new ToolStripMenuItem(("Arial " + Math.Round(Fontsize)));
            item.Tag = (Parent);
            item.Click += new EventHandler(FontsizeChanged);
            item.Font = (new Font("Arial", (Fontsize), FontStyle.Regular, GraphicsUnit.Point));
            Parent.DropDownItems.Add(item);
        }

        /// <summary>
        /// Entfernt alle Werte aus der Oberfläche 
        /// </summary>
        public void Clear()
        {
            this.lbl_InfoShip.Text = NoValue;
            this.lbl_InfoEtappe.Text = NoValue;

            SetNoValue(eInputFrame.TripDZ);
            SetNoValue(eInputFrame.Logevent);
            SetNoValue(eInputFrame.Triplog);
            SetNoValue(eInputFrame.Speed);
            SetNoValue(eInputFrame.Position);
            SetNoValue(eInputFrame.Course);
            // Drive controls are removed rather than reset, unlike the other frames, which go back
            // to NoValue.
            this.gbx_Antrieb.Controls.Clear();
            SetNoValue(eInputFrame.Luftdruck);
            SetNoValue(eInputFrame.Lufttemperatur);
            SetNoValue(eInputFrame.Wassertiefe);
            SetNoValue(eInputFrame.Wassertemperatur);
            this.edt_Comment.Clear();
            SetNoValue(eInputFrame.Clouds);
            SetNoValue(eInputFrame.Precipitation);
            SetNoValue(eInputFrame.Sight);
            SetNoValue(eInputFrame.Seegang);
            SetNoValue(eInputFrame.Wind);

            // Both picture lists are emptied before the index is set to -1, so the index never
            // points into an emptied list.
            this.LogentryImages.Clear();
            this.AddedLogentryImages.Clear();
            this.LogentryImageIndex = -1;
            // No item is set here, so the play button is disabled after a
            // clear.
            this.MultimediaItem = null;

            // Entries are cleared before LogentryIndex is set to -1, the value that disables all
            // navigation buttons in UpdateRecorderButtonEnabledState.
            LastLogWriter = NoValue;
            this.lbl_LastEntryTripDZ.Text = NoValue;
            LastEntryLogevent = NoValue;
            this.Logentries.Clear();
            this.LogentryIndex = -1;
        }

        /// <summary>
        /// Setzt die Sichtbarkeit der Label auf visible
        /// </summary>
        /// <param name="visible">bool</param>
        public void LabelVisibleState(bool visible)
        {
            // Ten value labels are switched together; other labels on the control keep their
            // visibility.
            this.ILTriplog.Visible = visible;
            this.ILSpeed.Visible = visible;
            this.ILLatitude.Visible = visible;
            this.ILLongitude.Visible = visible;
            this.ILLuftdruck.Visible = visible;
            this.ILLufttemperatur.Visible = visible;
            this.ILWassertiefe.Visible = visible;
            this.ILWassertemperatur.Visible = visible;
            this.ILSeegang.Visible = visible;
            this.ILWindspeed.Visible = visible;
        }

        private void lst_Logevent_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Any key press closes the dropdown list of log events.
            lst_Logevent.DroppedDown = false;
        }

        private void btn_AISInfo_Click(object sender, EventArgs e)
        {
            // Unlike the trash and picture handlers, this passes on the click's own sender.
            EventHandler h = EventClickAISInfo;
            if (h != null)
                h(sender, EventArgs.Empty);
        }

        /// <summary>
        /// Disposes the designer's components container when disposing managed resources, then lets
        /// UserControl release the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }
    }
}
