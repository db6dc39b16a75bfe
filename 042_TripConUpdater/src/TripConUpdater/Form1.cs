/*
 * Runs the update check and download as a small staged form. Load reads the installed version from
 * the registry. Shown then either resolves a -modul argument through ModulInfo.txt or fetches the
 * version list for the installed major version. CompareVersions chooses between downloading,
 * fetching another major version's list when ForceUpgrade is set in the registry, or finishing.
 * After the download, a timer waits until the main application's process has exited; then the
 * installer is saved to the temp folder and started, and the form closes.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Net;
using System.Windows.Forms;

namespace TripConUpdater
{
	public class Form1 : Form
	{
		/// <summary>
		/// One entry of the online version list: the installer path relative to UrlPath, its
		/// version, and whether it is marked as beta.
		/// </summary>
		private struct TUpdate
		{
			internal string Filename;

			internal OBLEVIO.Common.TVersion Version;

			internal bool IsBeta;
		}

		private enum eProgress
		{
			CheckVersion,
			Download,
			Update,
			Finish
		}

		/// <summary>
		/// Static, so once GetTripConVersion switches it to the Wow6432Node branch, that choice
		/// lasts for the whole process.
		/// </summary>
		private static string RegSoftware = "SOFTWARE";

		private static string Manufacturer = "OBLEVIO GmbH";

		private static string ProduktName = "TripCon";

		/// <summary>
		/// Registry key used for Application_Version and ForceUpgrade. GetTripConVersion settles
		/// which branch it points at during Load, before any ForceUpgrade access.
		/// </summary>
		private string KeyPath = RegSoftware + "\\" + Manufacturer + "\\" + ProduktName;

		/// <summary>
		/// File names are appended to this base URL without a separator, so it carries its own
		/// trailing slash.
		/// </summary>
		private string UrlPath = Properties.Settings.Default.UrlPath;

		private eProgress Progress;

		/// <summary>
		/// Entry chosen from the online list; a Version.Major of 0 means no usable entry was found.
		/// </summary>
		private TUpdate NewVersion;

		/// <summary>
		/// Installed version read from the registry; all parts are zero when nothing was found.
		/// </summary>
		private OBLEVIO.Common.TVersion AktVersion;

		/// <summary>
		/// Reused for the module info, version list and installer downloads. The completion
		/// handlers unhook and dispose it.
		/// </summary>
		private WebClient wc;

		/// <summary>
		/// Installer bytes; null until a download succeeds.
		/// </summary>
		private byte[] DownloadedData;

		/// <summary>
		/// Module name taken from the -modul argument; empty when none was given.
		/// </summary>
		private string unknownModul = string.Empty;

		internal Panel pnl_CheckVersion;

		internal Button btn_CheckVersion;

		internal Label lbl_Info;

		internal Button btn_Abort;

		internal Panel pnl_Download;

		private Label lbl_Fortschritt;

		private ProgressBar prg_Progress;

		internal Label lbl_Info2;

		private Label lbl_Progress;

		private IContainer components;

		private System.Windows.Forms.Timer timer1;

		private Label lbl_DownloadFilename;

		public Form1()
		{
			InitializeComponent();
		}

		private void MsgBox(string Text)
		{
			MessageBox.Show(Text);
		}

		/// <summary>
		/// Reads Application_Version under SOFTWARE first. If that is empty, it switches
		/// RegSoftware and KeyPath to the Wow6432Node branch and reads again. The switch is kept,
		/// so later ForceUpgrade reads and writes use the same branch. Returns empty when both
		/// reads find nothing, which TVersion turns into 0.0.0.0.
		/// </summary>
		private string GetTripConVersion()
		{
			string Value = string.Empty;
			global::Tools.registry.GetRegistryValue(global::Tools.registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "Application_Version", ref Value);
			if (Value == string.Empty)
			{
				RegSoftware = "Software\\Wow6432Node";
				KeyPath = RegSoftware + "\\" + Manufacturer + "\\" + ProduktName;
				global::Tools.registry.GetRegistryValue(global::Tools.registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "Application_Version", ref Value);
			}
			return Value;
		}

		private void Handle_DownloadStringCompleted(object sender, DownloadStringCompletedEventArgs e)
		{
			NewVersion = default(TUpdate);
			// Placeholder with Major 0, so CompareVersions reports failure when no line parses.
			NewVersion.Version = new OBLEVIO.Common.TVersion("0.0.0.0");
			if (e.Error == null && !string.IsNullOrEmpty(e.Result))
			{
				string[] array = e.Result.Split(new char[1] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
				string[] array2 = array;
				foreach (string text in array2)
				{
					checked
					{
						try
						{
							// Fewer than three fields, or a non-numeric version part, throws
							// before NewVersion is assigned. The catch shows the message and the
							// loop moves on to the next line.
							string[] array3 = text.Split(new char[1] { ',' }, StringSplitOptions.RemoveEmptyEntries);
							TUpdate nEwVersion = default(TUpdate);
							nEwVersion.Version = new OBLEVIO.Common.TVersion(array3[0]);
							nEwVersion.Filename = array3[1];
							int result = 1;
							// TryParse sets result to 0 on failure, so an unreadable flag counts
							// as beta, just like an explicit 0.
							int.TryParse(array3[2], out result);
							nEwVersion.IsBeta = result == 0;
							NewVersion = nEwVersion;
							if (nEwVersion.Version.CompareTo(AktVersion) == 1)
							{
								break;
							}
						}
						catch (Exception ex)
						{
							MessageBox.Show(ex.Message);
						}
					}
				}
			}
			else if (e.Error != null)
			{
				MessageBox.Show(e.Error.Message);
			}
			// The handler is removed and the client disposed before CompareVersions runs, because
			// that call may start a new request on a new client.
			wc.DownloadStringCompleted -= Handle_DownloadStringCompleted;
			wc.Dispose();
			CompareVersions();
			Cursor = Cursors.Default;
		}

		/// <summary>
		/// Requests the version list file for the given major version, for example
		/// '...Version5.txt' for '5'. The result arrives in Handle_DownloadStringCompleted.
		/// </summary>
		private void GetOnlineVersion(string MajorVersion)
		{
			// ServicePointManager settings are process-wide, so TLS 1.2 applies to every request
			// made after this point.
			ServicePointManager.Expect100Continue = true;
			ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			btn_CheckVersion.Visible = false;
			lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0008);
			Cursor = Cursors.AppStarting;
			wc = new WebClient();
			wc.DownloadStringCompleted += Handle_DownloadStringCompleted;
			wc.DownloadStringAsync(new Uri($"{UrlPath}TripConVersion{MajorVersion}.txt"));
		}

		private void CompareVersions()
		{
			if (NewVersion.Version.Major > 0)
			{
				if (NewVersion.Version.CompareTo(AktVersion) == 1 && (!NewVersion.IsBeta || UpdateStuff.InstallBeta))
				{
					SetStyle(eProgress.Download);
					return;
				}
				string Value = string.Empty;
				global::Tools.registry.GetRegistryValue(global::Tools.registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "ForceUpgrade", ref Value);
				checked
				{
					if (!string.IsNullOrEmpty(Value))
					{
						if (Value.Equals(AktVersion.Major.ToString(), StringComparison.InvariantCultureIgnoreCase))
						{
							GetOnlineVersion(AktVersion.Major.ToString());
						}
						else
						{
							GetOnlineVersion((AktVersion.Major + 1).ToString());
						}
						return;
					}
					lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0009);
					SetStyle(eProgress.Finish);
				}
			}
			else
			{
				lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0011);
				// Returns to the CheckVersion stage so the button lets the user retry.
				SetStyle(eProgress.CheckVersion);
			}
		}

		/// <summary>
		/// Runs before Shown, so AktVersion and KeyPath are settled before any list request or
		/// ForceUpgrade access.
		/// </summary>
		private void Form1_Load(object sender, EventArgs e)
		{
			btn_Abort.Text = TT.GetText(TT.eLabelID.Updater_0002);
			lbl_Fortschritt.Text = TT.GetText(TT.eLabelID.Updater_0001);
			AktVersion = new OBLEVIO.Common.TVersion(GetTripConVersion());
			SetStyle(eProgress.CheckVersion);
		}

		/// <summary>
		/// Applies only when no -modul argument was given. An installed major of 0 means nothing
		/// was found in the registry, and the form finishes. Otherwise a ForceUpgrade value equal
		/// to the installed major is deleted, since that target has been reached, and the list for
		/// the installed major is fetched.
		/// </summary>
		private void Form1_Shown(object sender, EventArgs e)
		{
			checked
			{
				if (!CheckParams())
				{
					if (AktVersion.Major == 0)
					{
						lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0010);
						SetStyle(eProgress.Finish);
					}
					else
					{
						string Value = string.Empty;
						global::Tools.registry.GetRegistryValue(global::Tools.registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "ForceUpgrade", ref Value);
						if (Value.Equals(AktVersion.Major.ToString(), StringComparison.InvariantCultureIgnoreCase))
						{
							Microsoft.Win32.RegistryKey registryKey = global::Tools.registry.GetRegistryKey(global::Tools.registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, writable: true);
							if (registryKey.GetValue("ForceUpgrade") != null)
							{
								registryKey.DeleteValue("ForceUpgrade");
							}
						}
						GetOnlineVersion(AktVersion.Major.ToString());
					}
				}
			}
		}

		/// <summary>
		/// Checks arguments at positions 1, 3, 5 and so on; '-modul' takes the next argument as the
		/// module name, so 'x.exe -modul Foo' gives 'Foo'. A '-modul' with nothing after it is
		/// ignored. Returning true tells Form1_Shown to skip its normal check, because the module
		/// info request is started here.
		/// </summary>
		private bool CheckParams()
		{
			bool result = false;
			string[] commandLineArgs = Environment.GetCommandLineArgs();
			string text;
			checked
			{
				if (commandLineArgs != null && commandLineArgs.Length > 1)
				{
					int num = commandLineArgs.Length - 1;
					for (int i = 1; i <= num; i += 2)
					{
						text = commandLineArgs[i].ToLower();
						if (!(text == "-modul"))
						{
							Console.WriteLine($"unbekannter Parameter '{text}'");
							continue;
						}
						if (i + 1 < commandLineArgs.Length)
						{
							unknownModul = commandLineArgs[i + 1];
							result = true;
						}
					}
				}
				if (!string.IsNullOrEmpty(unknownModul))
				{
					lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0008);
					Cursor = Cursors.AppStarting;
					wc = new WebClient();
					wc.DownloadStringCompleted += Handle_DownloadModulInfo;
					wc.DownloadStringAsync(new Uri(UrlPath + "ModulInfo.txt"));
				}
				return result;
			}
		}

		/// <summary>
		/// Lines have the form 'name|…|majors', with the majors separated by commas and the second
		/// field not read. Only the line whose first field matches the module name, ignoring case,
		/// is used. If the installed major is missing from that list, the last listed major is
		/// stored as ForceUpgrade and the list for the installed major is fetched. Example:
		/// installed 5 with 'Foo|x|6,7' stores '7'. If the major is listed, no request follows.
		/// </summary>
		private void Handle_DownloadModulInfo(object sender, DownloadStringCompletedEventArgs e)
		{
			if (e.Error == null && !string.IsNullOrEmpty(e.Result))
			{
				string[] array = e.Result.Split(new char[1] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
				foreach (string s in array)
				{
					checked
					{
						try
						{
							string[] array2 = s.Split(new char[1] { '|' }, StringSplitOptions.RemoveEmptyEntries);
							if (unknownModul.Equals(array2[0], StringComparison.InvariantCultureIgnoreCase))
							{
								array2 = array2[2].Split(new char[1] { ',' }, StringSplitOptions.RemoveEmptyEntries);
								bool flag = true;
								// Ends up holding the last item examined, which is the last listed
								// major when no match breaks the loop.
								string empty = string.Empty;
								string[] array3 = array2;
								for (int j = 0; j < array3.Length; j++)
								{
									empty = array3[j];
									if (empty.Trim().Equals(AktVersion.Major.ToString()))
									{
										flag = false;
										break;
									}
								}
								if (flag)
								{
									global::Tools.registry.SetRegistryValue(global::Tools.registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "ForceUpgrade", empty);
									GetOnlineVersion(AktVersion.Major.ToString());
								}
								break;
							}
						}
						catch (Exception ex)
						{
							MessageBox.Show(ex.Message);
						}
					}
				}
			}
			else
			{
				if (e.Error != null)
				{
					MessageBox.Show(e.Error.Message);
				}
			}
			wc.DownloadStringCompleted -= Handle_DownloadModulInfo;
			wc.Dispose();
			Cursor = Cursors.Default;
		}

		private void btn_CheckVersion_Click(object sender, EventArgs e)
		{
			if (Progress == eProgress.CheckVersion)
			{
				GetOnlineVersion(AktVersion.Major.ToString());
			}
		}

		/// <summary>
		/// Keeps only the file name part of the list entry, so 'patch/b.exe' becomes b.exe in the
		/// user's temp folder.
		/// </summary>
		private string GetLocalUpdateFile()
		{
			return Path.Combine(Path.GetTempPath(), Path.GetFileName(NewVersion.Filename ?? string.Empty));
		}

		private void btn_InstallUpdate_Click(object sender, EventArgs e)
		{
			if (UpdateStuff.SaveAndStartUpdate(DownloadedData, GetLocalUpdateFile()))
			{
				Close();
			}
		}

		/// <summary>
		/// In the Finish stage the button closes the form. In any other stage it cancels a busy
		/// request and switches to Finish, so a second click closes the form.
		/// </summary>
		private void btn_Abort_Click(object sender, EventArgs e)
		{
			if (Progress == eProgress.Finish)
			{
				Close();
				return;
			}
			if (wc != null && wc.IsBusy)
			{
				try
				{
					wc.CancelAsync();
				}
				catch (Exception)
				{
				}
			}
			lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0012);
			SetStyle(eProgress.Finish);
		}

		/// <summary>
		/// Entering Download starts the installer download at once. Entering Finish stops the
		/// polling timer and relabels the abort button. Update has no case here and changes
		/// nothing.
		/// </summary>
		private void SetStyle(eProgress progress)
		{
			switch (progress)
			{
			case eProgress.CheckVersion:
				pnl_Download.Visible = false;
				pnl_CheckVersion.Visible = true;
				lbl_Info2.Text = TT.GetText(TT.eLabelID.Updater_0007);
				btn_CheckVersion.Text = TT.GetText(TT.eLabelID.Updater_0004);
				btn_CheckVersion.Visible = true;
				Progress = eProgress.CheckVersion;
				break;
			case eProgress.Download:
				lbl_DownloadFilename.Text = $"TripCon {NewVersion.Version}";
				pnl_CheckVersion.Visible = false;
				pnl_Download.Visible = true;
				Progress = eProgress.Download;
				wc = new WebClient();
				wc.DownloadProgressChanged += Handle_DownloadProgressChanged;
				wc.DownloadDataCompleted += Handle_DownloadDataCompleted;
				try
				{
					wc.DownloadDataAsync(new Uri(UrlPath + NewVersion.Filename));
				}
				catch (Exception ex)
				{
					MsgBox(ex.ToString());
				}
				break;
			case eProgress.Finish:
				pnl_Download.Visible = false;
				pnl_CheckVersion.Visible = true;
				btn_CheckVersion.Visible = false;
				btn_Abort.Text = TT.GetText(TT.eLabelID.Updater_0003);
				timer1.Stop();
				Progress = eProgress.Finish;
				break;
			}
		}

		/// <summary>
		/// Shows sizes in whole kilobytes through integer division, so 1536 bytes shows as 1 kb.
		/// </summary>
		private void Handle_DownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
		{
			checked
			{
				lbl_Progress.Text = $"{e.BytesReceived / 1024} kb / {e.TotalBytesToReceive / 1024} kb";
				prg_Progress.Value = e.ProgressPercentage;
			}
		}

		/// <summary>
		/// On success the bytes are kept and the running-process check starts. On an error or a
		/// cancellation the client is released and the form finishes, with a message shown only for
		/// errors that were not cancellations.
		/// </summary>
		private void Handle_DownloadDataCompleted(object sender, DownloadDataCompletedEventArgs e)
		{
			if (e.Error == null && e.Result != null)
			{
				lbl_Progress.Text = TT.GetText(TT.eLabelID.Updater_0005);
				prg_Progress.Value = 100;
				DownloadedData = e.Result;
				wc.DownloadProgressChanged -= Handle_DownloadProgressChanged;
				wc.DownloadDataCompleted -= Handle_DownloadDataCompleted;
				wc.Dispose();
				TestOfRunningTripCon();
			}
			else
			{
				if (e.Error != null && !e.Cancelled)
				{
					MessageBox.Show(e.Error.Message);
				}
				wc.DownloadProgressChanged -= Handle_DownloadProgressChanged;
				wc.DownloadDataCompleted -= Handle_DownloadDataCompleted;
				wc.Dispose();
				lbl_Info.Text = TT.GetText(TT.eLabelID.Updater_0012);
				SetStyle(eProgress.Finish);
			}
		}

		/// <summary>
		/// Scans every process for a name equal to the main application's, ignoring case; processes
		/// that throw InvalidOperationException are skipped.
		/// </summary>
		private bool TripConIsRunning()
		{
			bool flag = false;
			Process[] processes = Process.GetProcesses();
			checked
			{
				for (int i = 0; i < processes.Length; i++)
				{
					Process process = processes[i];
					try
					{
						flag |= string.Compare(process.ProcessName, "TripCon", ignoreCase: true) == 0;
					}
					catch (InvalidOperationException)
					{
						// the process has ended since the listing
					}
				}
				return flag;
			}
		}

		/// <summary>
		/// Stops the 2000 ms timer while it checks so that ticks cannot overlap, and restarts it
		/// only while the process is still found.
		/// </summary>
		private void timer1_Tick(object sender, EventArgs e)
		{
			timer1.Stop();
			if (TripConIsRunning())
			{
				timer1.Start();
			}
			else
			{
				StartUpdate();
			}
		}

		/// <summary>
		/// Called once after a successful download. It either installs at once or shows the wait
		/// text and starts polling.
		/// </summary>
		private void TestOfRunningTripCon()
		{
			if (TripConIsRunning())
			{
				lbl_Info2.Text = TT.GetText(TT.eLabelID.Updater_0006);
				timer1.Start();
			}
			else
			{
				StartUpdate();
			}
		}

		/// <summary>
		/// Closes the form only when SaveAndStartUpdate reports that the data was written.
		/// </summary>
		private void StartUpdate()
		{
			if (UpdateStuff.SaveAndStartUpdate(DownloadedData, GetLocalUpdateFile()))
			{
				Close();
			}
		}

		protected override void Dispose(bool disposing)
		{
			checked
			{
				if (disposing && components != null)
				{
					components.Dispose();
				}
				base.Dispose(disposing);
			}
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager componentResourceManager = new System.ComponentModel.ComponentResourceManager(typeof(TripConUpdater.Form1));
			this.pnl_CheckVersion = new System.Windows.Forms.Panel();
			this.btn_CheckVersion = new System.Windows.Forms.Button();
			this.lbl_Info = new System.Windows.Forms.Label();
			this.btn_Abort = new System.Windows.Forms.Button();
			this.pnl_Download = new System.Windows.Forms.Panel();
			this.lbl_DownloadFilename = new System.Windows.Forms.Label();
			this.lbl_Progress = new System.Windows.Forms.Label();
			this.lbl_Fortschritt = new System.Windows.Forms.Label();
			this.prg_Progress = new System.Windows.Forms.ProgressBar();
			this.lbl_Info2 = new System.Windows.Forms.Label();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.pnl_CheckVersion.SuspendLayout();
			this.pnl_Download.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnl_CheckVersion
			// 
			this.pnl_CheckVersion.Controls.Add(this.btn_CheckVersion);
			this.pnl_CheckVersion.Controls.Add(this.lbl_Info);
			this.pnl_CheckVersion.Location = new System.Drawing.Point(8, 8);
			this.pnl_CheckVersion.Name = "pnl_CheckVersion";
			this.pnl_CheckVersion.Size = new System.Drawing.Size(200, 148);
			this.pnl_CheckVersion.TabIndex = 7;
			// 
			// btn_CheckVersion
			// 
			this.btn_CheckVersion.Location = new System.Drawing.Point(0, 122);
			this.btn_CheckVersion.Name = "btn_CheckVersion";
			this.btn_CheckVersion.Size = new System.Drawing.Size(200, 23);
			this.btn_CheckVersion.TabIndex = 1;
			this.btn_CheckVersion.Text = "Update herunterladen";
			this.btn_CheckVersion.UseVisualStyleBackColor = true;
			this.btn_CheckVersion.Visible = false;
			this.btn_CheckVersion.Click += new System.EventHandler(this.btn_CheckVersion_Click);
			// 
			// lbl_Info
			// 
			this.lbl_Info.Location = new System.Drawing.Point(12, 12);
			this.lbl_Info.Name = "lbl_Info";
			this.lbl_Info.Size = new System.Drawing.Size(175, 107);
			this.lbl_Info.TabIndex = 0;
			this.lbl_Info.Text = "Bitte warten Sie, während TripCon die Verfügbarkeit einer neuen Version überprüft...";
			this.lbl_Info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// btn_Abort
			// 
			this.btn_Abort.Location = new System.Drawing.Point(8, 162);
			this.btn_Abort.Name = "btn_Abort";
			this.btn_Abort.Size = new System.Drawing.Size(200, 23);
			this.btn_Abort.TabIndex = 6;
			this.btn_Abort.Text = "Abbrechen";
			this.btn_Abort.UseVisualStyleBackColor = true;
			this.btn_Abort.Click += new System.EventHandler(this.btn_Abort_Click);
			// 
			// pnl_Download
			// 
			this.pnl_Download.Controls.Add(this.lbl_DownloadFilename);
			this.pnl_Download.Controls.Add(this.lbl_Progress);
			this.pnl_Download.Controls.Add(this.lbl_Fortschritt);
			this.pnl_Download.Controls.Add(this.prg_Progress);
			this.pnl_Download.Controls.Add(this.lbl_Info2);
			this.pnl_Download.Location = new System.Drawing.Point(8, 8);
			this.pnl_Download.Name = "pnl_Download";
			this.pnl_Download.Size = new System.Drawing.Size(200, 148);
			this.pnl_Download.TabIndex = 7;
			// 
			// lbl_DownloadFilename
			// 
			this.lbl_DownloadFilename.AutoSize = true;
			this.lbl_DownloadFilename.Location = new System.Drawing.Point(3, 80);
			this.lbl_DownloadFilename.Name = "lbl_DownloadFilename";
			this.lbl_DownloadFilename.Size = new System.Drawing.Size(10, 13);
			this.lbl_DownloadFilename.TabIndex = 5;
			this.lbl_DownloadFilename.Text = ".";
			// 
			// lbl_Progress
			// 
			this.lbl_Progress.AutoSize = true;
			this.lbl_Progress.Location = new System.Drawing.Point(80, 122);
			this.lbl_Progress.Name = "lbl_Progress";
			this.lbl_Progress.Size = new System.Drawing.Size(10, 13);
			this.lbl_Progress.TabIndex = 4;
			this.lbl_Progress.Text = ".";
			// 
			// lbl_Fortschritt
			// 
			this.lbl_Fortschritt.AutoSize = true;
			this.lbl_Fortschritt.Location = new System.Drawing.Point(3, 122);
			this.lbl_Fortschritt.Name = "lbl_Fortschritt";
			this.lbl_Fortschritt.Size = new System.Drawing.Size(53, 13);
			this.lbl_Fortschritt.TabIndex = 3;
			this.lbl_Fortschritt.Text = "Fortschritt";
			// 
			// prg_Progress
			// 
			this.prg_Progress.Location = new System.Drawing.Point(5, 96);
			this.prg_Progress.Name = "prg_Progress";
			this.prg_Progress.Size = new System.Drawing.Size(189, 23);
			this.prg_Progress.TabIndex = 2;
			// 
			// lbl_Info2
			// 
			this.lbl_Info2.Location = new System.Drawing.Point(30, 12);
			this.lbl_Info2.Name = "lbl_Info2";
			this.lbl_Info2.Size = new System.Drawing.Size(140, 50);
			this.lbl_Info2.TabIndex = 0;
			this.lbl_Info2.Text = "Bitte warten Sie, während die aktuelle Version heruntergeladen wird.";
			this.lbl_Info2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// timer1
			// 
			this.timer1.Interval = 2000;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// Form1
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(215, 193);
			this.ControlBox = false;
			this.Controls.Add(this.btn_Abort);
			this.Controls.Add(this.pnl_Download);
			this.Controls.Add(this.pnl_CheckVersion);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Icon = ((System.Drawing.Icon)(componentResourceManager.GetObject("$this.Icon")));
			this.Name = "Form1";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "TripCon Updater";
			this.Load += new System.EventHandler(this.Form1_Load);
			this.Shown += new System.EventHandler(this.Form1_Shown);
			this.pnl_CheckVersion.ResumeLayout(false);
			this.pnl_Download.ResumeLayout(false);
			this.pnl_Download.PerformLayout();
			this.ResumeLayout(false);

		}
	}
}
