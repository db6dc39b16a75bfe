/*
 * Backs a Windows Forms console control for recording, editing and viewing log entries: public
 * setters copy values, captions, button images and list contents into the designer's child
 * controls, and getters read selections back. RefreshConsoleStyle switches between the Live, Edit
 * and View layouts, and the chosen style decides which person list LogWriter reads. The
 * audio-device context menu keeps at most one checked entry and raises EventAudioDeviceChanged
 * when the user picks one. Button clicks are forwarded as Event… events with the clicked button as
 * sender. Logentries, LogentryIndex and the two image lists hold the state for browsing stored
 * entries and their pictures.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using DirectShowLib;
using OBLEVIO;

namespace TripconConsole
{
	public partial class uc_Console : System.Windows.Forms.UserControl
	{
			/// <summary>
			/// Reads the combo box selection, but the setter also mirrors the value into
			/// lbl_Precipitation, which is the control shown in View style.
			/// </summary>
			public object Precipitation
			{
				get { return lst_Precipitation.SelectedItem; }
				set
				{
					if (value != null) {
						// An item whose text is empty is shown as NoValue, so the View label is
						// not left blank for a real but empty value.
						if (string.IsNullOrEmpty(value.ToString())) {
							value = NoValue;
						}
						// A value not among the combo items is not selected, so the combo keeps
						// its previous selection while the label still shows the new text.
						if (ComboboxContains(lst_Precipitation.Items, value)) {
							lst_Precipitation.SelectedItem = value;
						}

						lbl_Precipitation.Text = value.ToString();

					} else {
						// Null clears both the combo selection and the label.
						lst_Precipitation.SelectedItem = null;
						lbl_Precipitation.Text = string.Empty;
					}
				}
			}
			/// <summary>
			/// Same pattern as Precipitation: the combo holds the selection for Live and Edit, and
			/// lbl_Sight shows the text in View style.
			/// </summary>
			public object Sight
			{
				get { return lst_Sight.SelectedItem; }
				set
				{
					if (value != null) {
						if (string.IsNullOrEmpty(value.ToString())) {
							value = NoValue;
						}
						if (ComboboxContains(lst_Sight.Items, value)) {
							lst_Sight.SelectedItem = value;
						}

						lbl_Sight.Text = value.ToString();

					} else {
						lst_Sight.SelectedItem = null;
						lbl_Sight.Text = string.Empty;
					}
				}

			}
			public string Comment
			{
				get { return edt_Comment.Text; }
				set { edt_Comment.Text = value; }
			}
			public string LastLogWriter
			{
				set { lbl_ViewLogWriter.Text = value; }
			}
			/// <summary>
			/// The getter reads from the live or the edit person list depending on ConsoleStyle,
			/// while the setter keeps both lists in step.
			/// </summary>
			public object LogWriter
			{
				get
				{
					if (ConsoleStyle == eConsoleStyle.Live) {
						return lst_LivePersons.SelectedItem;
					} else {
						return lst_EditPersons.SelectedItem;
					}
				}
				set
				{
					if (value != null) {
						// Only the live list is checked for the value, and it is then selected in
						// both lists on the assumption that both hold the same items, as the
						// lstPersons setter fills them.
						if (ComboboxContains(lst_LivePersons.Items, value)) {
							lst_EditPersons.SelectedItem = value;
							lst_LivePersons.SelectedItem = value;
						} else {
							// An unknown person is appended to both lists so it can be selected
							// and shown.
							lst_EditPersons.Items.Add(value);
							lst_EditPersons.SelectedItem = value;
							lst_LivePersons.Items.Add(value);
							lst_LivePersons.SelectedItem = value;
						}
					} else {
						// Null falls back to the first person in each list, or to no selection
						// when a list is empty.
						if (lst_EditPersons.Items.Count > 0) {
							lst_EditPersons.SelectedIndex = 0;
						} else {
							lst_EditPersons.SelectedItem = null;
						}
						if (lst_LivePersons.Items.Count > 0) {
							lst_LivePersons.SelectedIndex = 0;
						} else {
							lst_LivePersons.SelectedItem = null;
						}
					}
				}
			}
			public string LogStatus
			{
				set { lbl_ViewStatus.Text = value; }
			}
			public string LastEntryLogevent
			{
				set { lbl_LastEntryLogevent.Text = value; }
			}
			public DateTime LastEntryTripDZ
			{
				// Shows the current culture's short date pattern and long time pattern, separated
				// by two spaces.
				set { lbl_LastEntryTripDZ.Text = string.Format("{0:d}", value) + "  " + string.Format("{0:T}", value); }
			}
			public Image LogStatusImage
			{
				set { pic_ViewStatus.Image = value; }
			}
			public InputLabel ILTriplog {
				get { return inp_Triplog; }
			}
			public InputLabel ILSpeed {
				get { return inp_Speed; }
			}
			public InputLabel ILLatitude {
				get { return inp_Latitude; }
			}
			public InputLabel ILLongitude {
				get { return inp_Longitude; }
			}
			public InputLabel ILLuftdruck {
				get { return inp_Luftdruck; }
			}
			public InputLabel ILLufttemperatur {
				get { return inp_Lufttemperatur; }
			}
			public InputLabel ILWassertiefe {
				get { return inp_Wassertiefe; }
			}
			public InputLabel ILWassertemperatur {
				get { return inp_Wassertemperatur; }
			}
			public InputLabel ILSeegang {
				get { return inp_Seegang; }
			}
			public InputLabel ILWindspeed {
				get { return inp_Windspeed; }
			}
			public string TripInfo {
				get { return lbl_InfoEtappe.Text; }
				set { lbl_InfoEtappe.Text = value; }
			}
			public string ShipInfo {
				set { lbl_InfoShip.Text = value; }
			}

			public string ImageKeyTripButton
			{
				set
				{
					// An unknown key is ignored, so the button keeps its previous image; the same
					// rule applies to every ImageKey setter below.
					if (ButtonPics.Images.ContainsKey(value)) {
						btn_TripButton.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyCrewButton
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_CrewButton.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyMultimediaPlayButton
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_ViewPlayMultimedia.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyWriteButton
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value)) {
						// Unlike the other image setters, this assigns the key rather than a
						// bitmap, so both write buttons resolve it against their own ImageList.
						this.btn_LiveWriteLogentry.ImageKey = value;
						this.btn_EditWriteLogentry.ImageKey = value;
					}
				}
			}
			public string ImageKeyCancelButton
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_Cancel.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyCapturePicture
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_CapturePicture.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyTrashPicture
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_TrashPicture.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyCaptureMultimedia
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_CaptureMM.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyTrashMultimedia
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_TrashMM.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyEditLogentry
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_EditLogEntry.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}
			public string ImageKeyDeleteLogentry
			{
				set
				{
					if (ButtonPics.Images.ContainsKey(value))
					{
						btn_DeleteLogEntry.Image = (Bitmap)ButtonPics.Images[value];
					}
				}
			}

			public string LabelTripButton
			{
				set { this.btn_TripButton.Text = value; }
			}
			public string LabelCrewButton
			{
				set { this.btn_CrewButton.Text = value; }
			}
			public string LabelEtappe
			{
				set { lbl_Etappe.Text = value; }
			}
			public string LabelHeaderTripDZ
			{
				set { gbx_TripDZ.Text = value; }
			}
			public string LabelHeaderLogevent
			{
				set { gbx_Logevent.Text = value; }
			}
			public string LabelHeaderTriplog
			{
				set { gbx_Triplog.Text = value; }
			}
			public string LabelHeaderSpeed
			{
				set { gbx_Speed.Text = value; }
			}
			public string LabelHeaderPosition
			{
				set { gbx_Position.Text = value; }
			}
			public string LabelLatitude
			{
				set { lbl_Latitude.Text = value; }
			}
			public string LabelLongitude
			{
				set { lbl_Longitude.Text = value; }
			}
			public string LabelHeaderCourse
			{
				set { gbx_Course.Text = value; }
			}
			public string LabelCourse
			{
				set { this.fbKompassCourse.MainText = value; }
			}
			public string LabelHeaderAntrieb
			{
				set { gbx_Antrieb.Text = value; }
			}
			public string LabelHeaderLuftdruck
			{
				set { gbx_Luftdruck.Text = value; }
			}
			public string LabelHeaderLufttemperatur
			{
				set { gbx_Lufttemperatur.Text = value; }
			}
			public string LabelHeaderWassertiefe
			{
				set { gbx_Wassertiefe.Text = value; }
			}
			public string LabelHeaderWassertemperatur
			{
				set { gbx_Wassertemperatur.Text = value; }
			}
			public string LabelHeaderComment
			{
				set { gbx_Comment.Text = value; }
			}
			public string LabelHeaderClouds
			{
				set { gbx_Clouds.Text = value; }
			}
			public string LabelHeaderPrecipitation
			{
				set { gbx_Precipitation.Text = value; }
			}
			public string LabelHeaderSight
			{
				set { gbx_Sight.Text = value; }
			}
			public string LabelHeaderCrew
			{
				set { gbx_Crew.Text = value; }
			}
			public string LabelHeaderSeegang
			{
				set { gbx_Seegang.Text = value; }
			}
			public string LabelHeaderWind
			{
				set { gbx_Wind.Text = value; }
			}
			public string LabelWind
			{
				set { fbKompassWind.MainText = value; }
			}
			public string LabelHeaderPicture
			{
				set
				{
					// The picture and multimedia headers each exist twice, once for recording and
					// once for viewing, and both copies get the same caption.
					this.gbx_Picture.Text = value;
					this.gbx_ViewPicture.Text = value;
				}
			}
			public string LabelHeaderMultimedia
			{
				set
				{
					this.gbx_Multimedia.Text = value;
					this.gbx_ViewMultimedia.Text = value;
				}
			}
			public string LabelButtonPlayMultimedia
			{
				set { btn_ViewPlayMultimedia.Text = value; }
			}
			public string LabelHeaderLogentry
			{
				set { gbx_ViewLogEntry.Text = value; }
			}
			public string LabelViewFrom
			{
				set { this.lbl_ViewFrom.Text = value; }
			}
			public string LabelViewLogState
			{
				set { lbl_ViewState.Text = value; }
			}
			public string LabelNewEntryFrom
			{
				set
				{
					// The caption goes both to the label and to the write group box header.
					lbl_EintragVon.Text = value;
					this.gbx_WriteLogentry.Text = value;
				}
			}
			public string LabelButtonWrite
			{
				set
				{
					btn_EditWriteLogentry.Text = value;
					btn_LiveWriteLogentry.Text = value;
				}
			}
			public string LabelButtonCancel
			{
				set { btn_Cancel.Text = value; }
			}
			public string LabelButtonCaptutePicture
			{
				set { btn_CapturePicture.Text = value; }
			}
			public string LabelButtonEditLogentry
			{
				set { btn_EditLogEntry.Text = value; }
			}
			public string LabelButtonDeleteLogentry
			{
				set { btn_DeleteLogEntry.Text = value; }
			}
			public string LabelButtonTrashPicture
			{
				set { btn_TrashPicture.Text = value; }
			}
			public string LabelButtonTrashMultimedia
			{
				set { btn_TrashMM.Text = value; }
			}
			public string LabelHeaderLastLogentry
			{
				set { gbx_LastEntry.Text = value; }
			}
			public string LabelFlipThroughArchive
			{
				set { lbl_FlipThroughArchive.Text = value; }
			}
			public string LabelInfoPicture
			{
				set { lbl_InfoPicture.Text = value; }
			}

			/// <summary>
			/// Replaces the date choices for Edit style and selects the first one; an empty
			/// collection leaves lst_EditDate empty with no selection.
			/// </summary>
			public System.Collections.ICollection AllowedDates {
				set {
					lst_EditDate.Items.Clear();
					foreach (object Item in value) {
						lst_EditDate.Items.Add(Item);
                    }

					if (lst_EditDate.Items.Count > 0) {
						lst_EditDate.SelectedIndex = 0;
					}
				}
			}
			/// <summary>
			/// The same clear, refill and select-first pattern is used for clouds, precipitation,
			/// sight and persons.
			/// </summary>
			public System.Collections.ICollection lstLogevents
			{
				get { return lst_Logevent.Items; }
				set
				{
					lst_Logevent.Items.Clear();
					foreach (var Item in value)
					{
						lst_Logevent.Items.Add(Item);
					}

					if (lst_Logevent.Items.Count > 0)
					{
						lst_Logevent.SelectedIndex = 0;
					}
				}
			}
			public System.Collections.ICollection lstClouds
			{
				set
				{
					lst_Clouds.Items.Clear();
					foreach (var Item in value)
					{
						lst_Clouds.Items.Add(Item);
					}

					if (lst_Clouds.Items.Count > 0)
					{
						lst_Clouds.SelectedIndex = 0;
					}
				}
			}
			public System.Collections.ICollection lstPrecipitation
			{
				set
				{
					lst_Precipitation.Items.Clear();
					foreach (var Item in value)
					{
						lst_Precipitation.Items.Add(Item);
					}

					if (lst_Precipitation.Items.Count > 0)
					{
						lst_Precipitation.SelectedIndex = 0;
					}
				}
			}
			public System.Collections.ICollection lstSight {
				set {
					lst_Sight.Items.Clear();
					foreach (var Item in value) {
						lst_Sight.Items.Add(Item);
					}

					if (lst_Sight.Items.Count > 0) {
						lst_Sight.SelectedIndex = 0;
					}

				}
			}

			/// <summary>
			/// Returns the edit list's items while that list is visible, and otherwise the live
			/// list's items.
			/// </summary>
			public System.Collections.ICollection lstPersons {
				get {
					if (lst_EditPersons.Visible) {
						return lst_EditPersons.Items;
					}
					return lst_LivePersons.Items;
				}
				set {
					// Both person lists receive the same items in the same order, which the
					// LogWriter setter relies on.
					lst_EditPersons.Items.Clear();
					lst_LivePersons.Items.Clear();
					foreach (var Item in value) {
						lst_EditPersons.Items.Add(Item);
						lst_LivePersons.Items.Add(Item);
					}

					if (lst_EditPersons.Items.Count > 0) {
						lst_EditPersons.SelectedIndex = 0;
					}
					if (lst_LivePersons.Items.Count > 0) {
						lst_LivePersons.SelectedIndex = 0;
					}
				}
			}


/// <summary>
/// The selected audio device is the Tag of whichever menu entry is checked; null when none is
/// checked.
/// </summary>
public DsDevice AudioDevice {

    get {
        foreach (ToolStripMenuItem objDevice in ctx_AudioDevices.Items) {
            if (objDevice.Checked) { return (DsDevice)objDevice.Tag; }
        }
        return null;
    }
    set {
        // All entries are unchecked first, so after the loop only entries whose Tag equals the
        // value are checked.
        UncheckAudioDevices(null);
        if (value != null) {
            bool ExistsAudioDevice = false;
            foreach (ToolStripMenuItem objDevice in ctx_AudioDevices.Items) {
                if (objDevice.Tag.Equals(value)) {
                    objDevice.Checked = true;
                    ExistsAudioDevice = true;
                }
            }
            // A device not in the menu is added through AddAudioDevice, which checks the new entry
            // only when the menu was empty before.
            if (ExistsAudioDevice == false) {
                AddAudioDevice(value);
            }
        }
    }

}
public System.Collections.ICollection lstAudioDevices {
    set {
        // Rebuilds the device menu; the first device added becomes checked because the menu is
        // empty at that moment.
        this.ctx_AudioDevices.Items.Clear();
        foreach (DsDevice Item in value) {
            AddAudioDevice(Item);
        }
        // The group box only gets a right-click menu when there is at least one device to choose.
        if (this.ctx_AudioDevices.Items.Count > 0) {
            this.gbx_Multimedia.ContextMenuStrip = this.ctx_AudioDevices;
        } else {
            this.gbx_Multimedia.ContextMenuStrip = null;
        }

    }
}

/// <summary>
/// Menu entries carry the device in Tag, which the AudioDevice getter and the change event read
/// back.
/// </summary>
private void AddAudioDevice(DsDevice AudioDevice)
{
    ToolStripMenuItem objItem = new ToolStripMenuItem(AudioDevice.Name, null, this.Handle_AudioDeviceClicked);
    objItem.Tag = AudioDevice;
    if (this.ctx_AudioDevices.Items.Count == 0) {
        UncheckAudioDevices(null);
        objItem.Checked = true;
    }
    this.ctx_AudioDevices.Items.Add(objItem);
}
public void Handle_AudioDeviceClicked(object sender, System.EventArgs e)
{
    // Unchecks every other entry and then toggles the clicked one, so clicking the checked device
    // leaves none checked and AudioDevice then returns null.
    UncheckAudioDevices(sender);
    ((ToolStripMenuItem)sender).Checked = !((ToolStripMenuItem)sender).Checked;
    if (EventAudioDeviceChanged != null)
    {
        // The event sender is the device from Tag, not the menu item, and it is raised even when
        // the toggle just unchecked that device.
        EventAudioDeviceChanged(((ToolStripMenuItem)sender).Tag, EventArgs.Empty);
    }
}
/// <summary>
/// Pass null to uncheck every entry, or a menu item to leave that one as it is.
/// </summary>
private void UncheckAudioDevices(object sender) {
    foreach (ToolStripMenuItem objDevice in ctx_AudioDevices.Items) {
        if (!((object)objDevice == sender)) {
            objDevice.Checked = false;
        }
    }
}
/// <summary>
/// Detaches the menu so the device cannot be changed while it is hidden; ShowAudioContextMenu
/// reattaches it.
/// </summary>
public void HideAudioContextMenu() {
    this.gbx_Multimedia.ContextMenuStrip = null;
}
public void ShowAudioContextMenu() {
    // Resets the group box's Progress to 0 each time the menu is shown again.
    this.gbx_Multimedia.Progress = 0;
    if (ctx_AudioDevices.Items.Count > 0) {
        this.gbx_Multimedia.ContextMenuStrip = this.ctx_AudioDevices;
    }
}
/// <summary>
/// Replaces any image under the key; a null image just removes the key, so later ImageKey setters
/// with that key are ignored.
/// </summary>
public void AddImage(Image image, string key)
{
    if (ButtonPics.Images.ContainsKey(key)) {
        ButtonPics.Images.RemoveByKey(key);
    }
    if (image != null) {
        ButtonPics.Images.Add(key, image);
    }
}

/// <summary>
/// Applies the layout for ConsoleStyle: Edit shows the selectors plus date and time inputs, View
/// swaps the selectors for read-only labels, and Live shows the live panel with selectors but no
/// date and time inputs.
/// </summary>
private void RefreshConsoleStyle()
{
    switch (ConsoleStyle) {
        case eConsoleStyle.Edit:
			{
				this.SetBackgroundColor(ColorEdit);

				lst_EditDate.Visible = true;
				dtp_EditTime.Visible = true;
				lbl_TripDZ.Visible = false;

				pnl_Live.Visible = false;
				pnl_ViewEdit.Visible = true;
				pnl_Edit.Visible = true;
				pnl_View.Visible = false;

				lst_Logevent.Visible = true;
				lbl_Logevent.Visible = false;
				lst_Clouds.Visible = true;
				lbl_Clouds.Visible = false;
				lst_Precipitation.Visible = true;
				lbl_Precipitation.Visible = false;
				lst_Sight.Visible = true;
				lbl_Sight.Visible = false;
				edt_Comment.Visible = true;
				break;
			}
        case eConsoleStyle.View:
			{
				this.SetBackgroundColor(ColorView);

				lst_EditDate.Visible = false;
				dtp_EditTime.Visible = false;
				lbl_TripDZ.Visible = true;

				pnl_Live.Visible = false;
				pnl_ViewEdit.Visible = true;
				pnl_Edit.Visible = false;
				pnl_View.Visible = true;

				lst_Logevent.Visible = false;
				lbl_Logevent.Visible = true;
				lst_Clouds.Visible = false;
				lbl_Clouds.Visible = true;
				lst_Precipitation.Visible = false;
				lbl_Precipitation.Visible = true;
				lst_Sight.Visible = false;
				lbl_Sight.Visible = true;
				edt_Comment.Visible = false;
				break;
			}
        case eConsoleStyle.Live:
			{
				this.SetBackgroundColor(ColorLive);

				lst_EditDate.Visible = false;
				dtp_EditTime.Visible = false;

				// Live style does not set pnl_Edit or pnl_View, so they keep whatever visibility
				// the previous style left them with.
				pnl_ViewEdit.Visible = false;
				pnl_Live.Visible = true;

				lbl_TripDZ.Visible = true;

				lst_Logevent.Visible = true;
				lbl_Logevent.Visible = false;
				lst_Clouds.Visible = true;
				lbl_Clouds.Visible = false;
				lst_Precipitation.Visible = true;
				lbl_Precipitation.Visible = false;
				lst_Sight.Visible = true;
				lbl_Sight.Visible = false;
				edt_Comment.Visible = true;
				break;
			}
    }

}
/// <summary>
/// Turns off editing on the trip log, speed, position and the four weather measurement inputs, and
/// disables the course compass.
/// </summary>
private void SetReadOnly()
{
    inp_Triplog.CanEdit = false;

    inp_Speed.CanEdit = false;
    inp_Latitude.CanEdit = false;
    inp_Longitude.CanEdit = false;
    fbKompassCourse.Enabled = false;

    inp_Luftdruck.CanEdit = false;
    inp_Lufttemperatur.CanEdit = false;
    inp_Wassertiefe.CanEdit = false;
    inp_Wassertemperatur.CanEdit = false;
}
/// <summary>
/// Both BackColor and FocusFillColor get the colour on every group box, and the two compasses get
/// the background too, so all parts of a style share one colour.
/// </summary>
private void SetBackgroundColor(Color color)
{
    gbx_TripDZ.BackColor = color;
    gbx_Logevent.BackColor = color;
    gbx_Triplog.BackColor = color;
    gbx_Speed.BackColor = color;
    gbx_Position.BackColor = color;
    gbx_Course.BackColor = color;
    gbx_Antrieb.BackColor = color;
    gbx_Luftdruck.BackColor = color;
    gbx_Lufttemperatur.BackColor = color;
    gbx_Wassertiefe.BackColor = color;
    gbx_Wassertemperatur.BackColor = color;
    gbx_Comment.BackColor = color;
    gbx_Clouds.BackColor = color;
    gbx_Precipitation.BackColor = color;
    gbx_Sight.BackColor = color;
    gbx_Crew.BackColor = color;
    gbx_Seegang.BackColor = color;
    gbx_Wind.BackColor = color;
    gbx_Picture.BackColor = color;
    gbx_Multimedia.BackColor = color;
    gbx_LastEntry.BackColor = color;
    gbx_WriteLogentry.BackColor = color;
    gbx_ViewPicture.BackColor = color;
    gbx_ViewMultimedia.BackColor = color;
    gbx_ViewLogEntry.BackColor = color;

    this.gbx_TripDZ.FocusFillColor = color;
    this.gbx_Logevent.FocusFillColor = color;
    this.gbx_Triplog.FocusFillColor = color;
    this.gbx_Speed.FocusFillColor = color;
    this.gbx_Position.FocusFillColor = color;
    this.gbx_Course.FocusFillColor = color;
    this.gbx_Antrieb.FocusFillColor = color;
    this.gbx_Luftdruck.FocusFillColor = color;
    this.gbx_Lufttemperatur.FocusFillColor = color;
    this.gbx_Wassertiefe.FocusFillColor = color;
    this.gbx_Wassertemperatur.FocusFillColor = color;
    this.gbx_Comment.FocusFillColor = color;
    this.gbx_Clouds.FocusFillColor = color;
    this.gbx_Precipitation.FocusFillColor = color;
    this.gbx_Sight.FocusFillColor = color;
    this.gbx_Crew.FocusFillColor = color;
    this.gbx_Seegang.FocusFillColor = color;
    this.gbx_Wind.FocusFillColor = color;
    this.gbx_Picture.FocusFillColor = color;
    this.gbx_Multimedia.FocusFillColor = color;
    this.gbx_LastEntry.FocusFillColor = color;
    this.gbx_WriteLogentry.FocusFillColor = color;
    this.gbx_ViewPicture.FocusFillColor = color;
    this.gbx_ViewMultimedia.FocusFillColor = color;
    this.gbx_ViewLogEntry.FocusFillColor = color;

    fbKompassCourse.BackColor = color;
    fbKompassWind.BackColor = color;
}
/// <summary>
/// Only the group box headers are recoloured; the compasses are left unchanged.
/// </summary>
private void SetHeaderForeColor(Color color)
{
    gbx_TripDZ.ForeColor = color;
    gbx_Logevent.ForeColor = color;
    gbx_Triplog.ForeColor = color;
    gbx_Speed.ForeColor = color;
    gbx_Position.ForeColor = color;
    gbx_Course.ForeColor = color;
    gbx_Antrieb.ForeColor = color;
    gbx_Luftdruck.ForeColor = color;
    gbx_Lufttemperatur.ForeColor = color;
    gbx_Wassertiefe.ForeColor = color;
    gbx_Wassertemperatur.ForeColor = color;
    gbx_Comment.ForeColor = color;
    gbx_Clouds.ForeColor = color;
    gbx_Precipitation.ForeColor = color;
    gbx_Sight.ForeColor = color;
    gbx_Crew.ForeColor = color;
    gbx_Seegang.ForeColor = color;
    gbx_Wind.ForeColor = color;
    gbx_Picture.ForeColor = color;
    gbx_Multimedia.ForeColor = color;
    gbx_LastEntry.ForeColor = color;
    gbx_WriteLogentry.ForeColor = color;
    gbx_ViewPicture.ForeColor = color;
    gbx_ViewMultimedia.ForeColor = color;
    gbx_ViewLogEntry.ForeColor = color;

}
/// <summary>
/// An InputLabel opens the on-screen keyboard only when it can be edited; any other control opens
/// it on every Enter.
/// </summary>
private void KeyboardInputControl_Enter(object sender, System.EventArgs e)
{
    if (sender is InputLabel) {
        if (((InputLabel)sender).CanEdit) {
            OpenVirtualKeyboard();
        }
    } else {
        OpenVirtualKeyboard();
    }
}
/// <summary>
/// Static, so the keyboard flag and launcher are shared by every console instance.
/// </summary>
public static void OpenVirtualKeyboard()
{
    if (OnScreenKeyboardIsEnabled) {
        // The helper lies in the application folder.
        string ApplicationPath = AppDomain.CurrentDomain.BaseDirectory;
        // The keyboard helper is looked up in the application's base folder; if the file is
        // missing nothing happens.
        string FullPath = System.IO.Path.Combine(ApplicationPath, "EnableTabTipAnyCpu.exe");
        if (System.IO.File.Exists(FullPath)) {
            ProcessStartInfo info = new ProcessStartInfo(ApplicationPath);
            info.CreateNoWindow = true;
            info.UseShellExecute = true;
            info.WindowStyle = ProcessWindowStyle.Hidden;
            // The helper is started by its full path.
            Process process = Process.Start(FullPath);
        }
    }
}
public static bool OnScreenKeyboardIsEnabled
{
    get { return _OnScreenKeyboardIsEnabled; }
    set { _OnScreenKeyboardIsEnabled = value; }
}

private void btn_StartEndTrip_Click(object sender, EventArgs e)
{
    // Each click handler passes the button itself as sender, so subscribers to a shared event can
    // tell which button raised it.
    OnTripButtonClick(this.btn_TripButton);
}
protected void OnTripButtonClick(object sender)
{
    // The event is raised only when something is subscribed; otherwise the click has no effect.
    if (EventClickTripButton != null) {
        EventClickTripButton(sender, EventArgs.Empty);
    }
}

private void btn_CrewButton_Click(object sender, EventArgs e)
{
    OnCrewButtonClick(this.btn_CrewButton);
}
protected void OnCrewButtonClick(object sender)
{
    if (EventClickCrewButton != null) {
        EventClickCrewButton(sender, EventArgs.Empty);
    }
}

private void btn_LiveWriteLogentry_Click(object sender, EventArgs e)
{
    // Both write buttons raise the same EventClickSaveButton; the sender tells whether the Live or
    // the Edit button was pressed.
    OnSaveButtonClick(this.btn_LiveWriteLogentry);
}
private void btn_EditWriteLogentry_Click(object sender, EventArgs e)
{
    OnSaveButtonClick(this.btn_EditWriteLogentry);
}
protected void OnSaveButtonClick(object sender)
{
    if (EventClickSaveButton != null) {
        EventClickSaveButton(sender, EventArgs.Empty);
    }
}

private void btn_Cancel_Click(object sender, EventArgs e)
{
    OnCancelButtonClick(this.btn_Cancel);
}
protected void OnCancelButtonClick(object sender)
{
    if (EventClickCancelButton != null) {
        EventClickCancelButton(sender, EventArgs.Empty);
    }
}

private void btn_EditLogEntry_Click(object sender, EventArgs e)
{
    OnLogentryEditClick(this.btn_EditLogEntry);
}

protected void OnLogentryEditClick(object sender)
{
    if (EventClickLogentryEdit != null) {
        EventClickLogentryEdit(sender, EventArgs.Empty);
    }
}

private void btn_DeleteLogEntry_Click(object sender, EventArgs e)
{
    OnLogentryDeleteClick(this.btn_DeleteLogEntry);
}
protected void OnLogentryDeleteClick(object sender)
{
    if (EventClickLogentryDelete != null) {
        EventClickLogentryDelete(sender, EventArgs.Empty);
    }
}

private void btn_CapturePicture_ButtonClick(object Sender, EventArgs E)
{
    OnPictureCaptureClick(this.btn_CapturePicture);
}
protected void OnPictureCaptureClick(object sender)
{
    if (EventClickPictureCapture != null) {
        EventClickPictureCapture(sender, EventArgs.Empty);
    }
}

private void btn_TrashPicture_Click(object sender, EventArgs e)
{
    OnPictureTrashClick(this.btn_TrashPicture);
}
protected void OnPictureTrashClick(object sender)
{
    if (EventClickPictureTrash != null) {
        EventClickPictureTrash(sender, EventArgs.Empty);
    }
}

private void btn_CaptureMM_Click(object sender, EventArgs e)
{
    OnMultimediaCaptureClick(this.btn_CaptureMM);
}
protected void OnMultimediaCaptureClick(object sender)
{
    if (EventClickMultimediaCapture != null) {
        EventClickMultimediaCapture(sender, EventArgs.Empty);
    }
}

			/// <summary>
			/// Index into the combined stored and added images; setting it always redraws the image
			/// and raises the change notification, even when the value is unchanged.
			/// </summary>
			public int LogentryImageIndex
			{
				get { return _LogentryImageIndex; }
				set
				{
					_LogentryImageIndex = value;
					// A negative index is moved to 0 only when there are images, so with no images
					// an index of -1 is kept; both sides are evaluated because & does not
					// short-circuit.
					if (value < 0 & LogentryImageCount > 0) {
						_LogentryImageIndex = 0;
					}
					this.ShowLogentryImage();
					this.OnLogentryImageIndexChanged(this);
				}
			}
			public int LogentryImageCount
			{
				// Stored and newly added images are counted together, so index values run across
				// both lists.
				get { return (LogentryImages.Count + AddedLogentryImages.Count); }
			}
			public List<MemoryStream> LogentryImages
			{
				get { return _LogentryImages; }
				set
				{
					// Null or an empty list clears the current list in place instead of replacing
					// it, so code holding a reference to the old list sees it emptied.
					if (value != null && value.Count > 0) {
						_LogentryImages = value;
					} else {
						_LogentryImages.Clear();
					}
					// Any new set of stored images starts browsing at the first image.
					LogentryImageIndex = 0;
				}
			}
			public List<MemoryStream> AddedLogentryImages
			{
				get { return _AddedLogentryImages; }
				set
				{
					if (value != null) {
						_AddedLogentryImages = value;
					} else {
						_AddedLogentryImages.Clear();
					}
					// Moves to the last position of the combined count, so newly added images are
					// shown at once; for example 3 stored and 2 added gives index 4, and with no
					// images at all -1 is kept.
					LogentryImageIndex = this.LogentryImages.Count + this.AddedLogentryImages.Count - 1;
				}
			}

			/// <summary>
			/// Setting the index wraps around the ends: with 5 entries, -1 becomes 4 and 5 becomes
			/// 0.
			/// </summary>
			public int LogentryIndex
			{
				get { return _LogentryIndex; }
				set
				{
					if (value < 0) {
						value = Logentries.Count - 1;
					}

					// This check runs after the negative case, so with an empty list the -1 from
					// above is compared against -1 and stays -1.
					if (value > (Logentries.Count - 1)) {
						value = 0;
					}

					// With an empty list any value ends up outside 0..Count-1, so the else branch
					// decides what happens next.
					if (value >= 0 & value <= (Logentries.Count - 1)) {
						// Everything works well
						_LogentryIndex = value;
						OnSelectedLogentryChanged(Logentries[value], EventArgs.Empty);
					} else if (LogentryIndex >= 0) {
						_LogentryIndex = -1;
						OnSelectedLogentryChanged(null, EventArgs.Empty);
					}

					// The recorder buttons are updated on every assignment, whichever branch ran.
					UpdateRecorderButtonEnabledState();
				}
			}
			/// <summary>
			/// Null is replaced by a new empty list so the index code can always read Count.
			/// </summary>
			public System.Collections.IList Logentries
			{
				get { return _Logentries; }
				set
				{
					if (value != null) {
						_Logentries = value;
					} else {
						_Logentries = new List<object>();
					}

					// Only the image index is reset here; LogentryIndex keeps its old value until
					// it is set again.
					LogentryImageIndex = 0;
				}
			}
			public object SelectedLogentry
			{
				get
				{
					// Returns null while no entry is selected, which is the -1 state set when the
					// entry list is empty.
					if (LogentryIndex >= 0) {
						return Logentries[LogentryIndex];
					}
					return null;
				}
			}
    }
}
