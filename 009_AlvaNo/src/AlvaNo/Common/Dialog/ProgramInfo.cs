/*
 * Shows a fixed tool-window dialog whose two-column details list holds seven property rows loaded
 * from the form's resources. On Load, a value cell is appended to each row from configuration
 * values, environment values and the file version of a DLL in the executable's folder. The web and
 * mail links pass their own visible text to the shell or a mail client. The system-information
 * button starts a program whose path is read from the registry. The write-only properties
 * overwrite single value cells, so they depend on Load having added those cells first.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Resources;

using Microsoft.Win32;

using System.Diagnostics;

using AlvaNo.Common.Mail;

namespace AlvaNo.Common.Dialog
{
	public class ProgramInfo : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ListView _listProperty;
		private System.Windows.Forms.ColumnHeader _columnHeader1;
		private System.Windows.Forms.ColumnHeader _columnHeader2;
		private System.Windows.Forms.Panel _panelHeader;
		private System.Windows.Forms.Label _labelProgInfo;
		private System.Windows.Forms.Label _labelWeb;
		private System.Windows.Forms.Label _labelMail;
		private System.Windows.Forms.LinkLabel _linkWeb;
		private System.Windows.Forms.LinkLabel _linkMail;
		private System.Windows.Forms.Button _btnOK;
		private System.Windows.Forms.Button _btnSysInfo;

		private System.ComponentModel.Container components = null;
	
		public ProgramInfo()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		//*********************************************************************************
		//		Do not change the contents of this method with the code editor.
		//*********************************************************************************
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(AlvaNo.Common.Dialog.ProgramInfo));
			this._listProperty = new System.Windows.Forms.ListView();
			this._columnHeader1 = new System.Windows.Forms.ColumnHeader();
			this._columnHeader2 = new System.Windows.Forms.ColumnHeader();
			this._panelHeader = new System.Windows.Forms.Panel();
			this._labelProgInfo = new System.Windows.Forms.Label();
			this._labelWeb = new System.Windows.Forms.Label();
			this._labelMail = new System.Windows.Forms.Label();
			this._linkWeb = new System.Windows.Forms.LinkLabel();
			this._linkMail = new System.Windows.Forms.LinkLabel();
			this._btnOK = new System.Windows.Forms.Button();
			this._btnSysInfo = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// _listProperty
			// 
			this._listProperty.AccessibleDescription = resources.GetString("_listProperty.AccessibleDescription");
			this._listProperty.AccessibleName = resources.GetString("_listProperty.AccessibleName");
			this._listProperty.Alignment = ((System.Windows.Forms.ListViewAlignment)(resources.GetObject("_listProperty.Alignment")));
			this._listProperty.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listProperty.Anchor")));
			this._listProperty.BackColor = System.Drawing.SystemColors.Window;
			this._listProperty.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listProperty.BackgroundImage")));
			this._listProperty.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._listProperty.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																																									 this._columnHeader1,
																																									 this._columnHeader2});
			this._listProperty.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listProperty.Dock")));
			this._listProperty.Enabled = ((bool)(resources.GetObject("_listProperty.Enabled")));
			this._listProperty.Font = ((System.Drawing.Font)(resources.GetObject("_listProperty.Font")));
			this._listProperty.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
			this._listProperty.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listProperty.ImeMode")));
			this._listProperty.Items.AddRange(new System.Windows.Forms.ListViewItem[] {
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items")),
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items1")),
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items2")),
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items3")),
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items4")),
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items5")),
																																									(System.Windows.Forms.ListViewItem)(resources.GetObject("_listProperty.Items6"))});
			this._listProperty.LabelWrap = ((bool)(resources.GetObject("_listProperty.LabelWrap")));
			this._listProperty.Location = ((System.Drawing.Point)(resources.GetObject("_listProperty.Location")));
			this._listProperty.Name = "_listProperty";
			this._listProperty.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listProperty.RightToLeft")));
			this._listProperty.Size = ((System.Drawing.Size)(resources.GetObject("_listProperty.Size")));
			this._listProperty.TabIndex = ((int)(resources.GetObject("_listProperty.TabIndex")));
			this._listProperty.Text = resources.GetString("_listProperty.Text");
			this._listProperty.View = System.Windows.Forms.View.Details;
			this._listProperty.Visible = ((bool)(resources.GetObject("_listProperty.Visible")));
			// 
			// _columnHeader1
			// 
			this._columnHeader1.Text = resources.GetString("_columnHeader1.Text");
			this._columnHeader1.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnHeader1.TextAlign")));
			this._columnHeader1.Width = ((int)(resources.GetObject("_columnHeader1.Width")));
			// 
			// _columnHeader2
			// 
			this._columnHeader2.Text = resources.GetString("_columnHeader2.Text");
			this._columnHeader2.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnHeader2.TextAlign")));
			this._columnHeader2.Width = ((int)(resources.GetObject("_columnHeader2.Width")));
			// 
			// _panelHeader
			// 
			this._panelHeader.AccessibleDescription = resources.GetString("_panelHeader.AccessibleDescription");
			this._panelHeader.AccessibleName = resources.GetString("_panelHeader.AccessibleName");
			this._panelHeader.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelHeader.Anchor")));
			this._panelHeader.AutoScroll = ((bool)(resources.GetObject("_panelHeader.AutoScroll")));
			this._panelHeader.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelHeader.AutoScrollMargin")));
			this._panelHeader.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelHeader.AutoScrollMinSize")));
			this._panelHeader.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelHeader.BackgroundImage")));
			this._panelHeader.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelHeader.Dock")));
			this._panelHeader.Enabled = ((bool)(resources.GetObject("_panelHeader.Enabled")));
			this._panelHeader.Font = ((System.Drawing.Font)(resources.GetObject("_panelHeader.Font")));
			this._panelHeader.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelHeader.ImeMode")));
			this._panelHeader.Location = ((System.Drawing.Point)(resources.GetObject("_panelHeader.Location")));
			this._panelHeader.Name = "_panelHeader";
			this._panelHeader.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelHeader.RightToLeft")));
			this._panelHeader.Size = ((System.Drawing.Size)(resources.GetObject("_panelHeader.Size")));
			this._panelHeader.TabIndex = ((int)(resources.GetObject("_panelHeader.TabIndex")));
			this._panelHeader.Text = resources.GetString("_panelHeader.Text");
			this._panelHeader.Visible = ((bool)(resources.GetObject("_panelHeader.Visible")));
			// 
			// _labelProgInfo
			// 
			this._labelProgInfo.AccessibleDescription = resources.GetString("_labelProgInfo.AccessibleDescription");
			this._labelProgInfo.AccessibleName = resources.GetString("_labelProgInfo.AccessibleName");
			this._labelProgInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelProgInfo.Anchor")));
			this._labelProgInfo.AutoSize = ((bool)(resources.GetObject("_labelProgInfo.AutoSize")));
			this._labelProgInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelProgInfo.Dock")));
			this._labelProgInfo.Enabled = ((bool)(resources.GetObject("_labelProgInfo.Enabled")));
			this._labelProgInfo.Font = ((System.Drawing.Font)(resources.GetObject("_labelProgInfo.Font")));
			this._labelProgInfo.Image = ((System.Drawing.Image)(resources.GetObject("_labelProgInfo.Image")));
			this._labelProgInfo.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProgInfo.ImageAlign")));
			this._labelProgInfo.ImageIndex = ((int)(resources.GetObject("_labelProgInfo.ImageIndex")));
			this._labelProgInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProgInfo.ImeMode")));
			this._labelProgInfo.Location = ((System.Drawing.Point)(resources.GetObject("_labelProgInfo.Location")));
			this._labelProgInfo.Name = "_labelProgInfo";
			this._labelProgInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProgInfo.RightToLeft")));
			this._labelProgInfo.Size = ((System.Drawing.Size)(resources.GetObject("_labelProgInfo.Size")));
			this._labelProgInfo.TabIndex = ((int)(resources.GetObject("_labelProgInfo.TabIndex")));
			this._labelProgInfo.Text = resources.GetString("_labelProgInfo.Text");
			this._labelProgInfo.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProgInfo.TextAlign")));
			this._labelProgInfo.Visible = ((bool)(resources.GetObject("_labelProgInfo.Visible")));
			// 
			// _labelWeb
			// 
			this._labelWeb.AccessibleDescription = resources.GetString("_labelWeb.AccessibleDescription");
			this._labelWeb.AccessibleName = resources.GetString("_labelWeb.AccessibleName");
			this._labelWeb.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelWeb.Anchor")));
			this._labelWeb.AutoSize = ((bool)(resources.GetObject("_labelWeb.AutoSize")));
			this._labelWeb.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelWeb.Dock")));
			this._labelWeb.Enabled = ((bool)(resources.GetObject("_labelWeb.Enabled")));
			this._labelWeb.Font = ((System.Drawing.Font)(resources.GetObject("_labelWeb.Font")));
			this._labelWeb.Image = ((System.Drawing.Image)(resources.GetObject("_labelWeb.Image")));
			this._labelWeb.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelWeb.ImageAlign")));
			this._labelWeb.ImageIndex = ((int)(resources.GetObject("_labelWeb.ImageIndex")));
			this._labelWeb.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelWeb.ImeMode")));
			this._labelWeb.Location = ((System.Drawing.Point)(resources.GetObject("_labelWeb.Location")));
			this._labelWeb.Name = "_labelWeb";
			this._labelWeb.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelWeb.RightToLeft")));
			this._labelWeb.Size = ((System.Drawing.Size)(resources.GetObject("_labelWeb.Size")));
			this._labelWeb.TabIndex = ((int)(resources.GetObject("_labelWeb.TabIndex")));
			this._labelWeb.Text = resources.GetString("_labelWeb.Text");
			this._labelWeb.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelWeb.TextAlign")));
			this._labelWeb.Visible = ((bool)(resources.GetObject("_labelWeb.Visible")));
			// 
			// _labelMail
			// 
			this._labelMail.AccessibleDescription = resources.GetString("_labelMail.AccessibleDescription");
			this._labelMail.AccessibleName = resources.GetString("_labelMail.AccessibleName");
			this._labelMail.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelMail.Anchor")));
			this._labelMail.AutoSize = ((bool)(resources.GetObject("_labelMail.AutoSize")));
			this._labelMail.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelMail.Dock")));
			this._labelMail.Enabled = ((bool)(resources.GetObject("_labelMail.Enabled")));
			this._labelMail.Font = ((System.Drawing.Font)(resources.GetObject("_labelMail.Font")));
			this._labelMail.Image = ((System.Drawing.Image)(resources.GetObject("_labelMail.Image")));
			this._labelMail.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelMail.ImageAlign")));
			this._labelMail.ImageIndex = ((int)(resources.GetObject("_labelMail.ImageIndex")));
			this._labelMail.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelMail.ImeMode")));
			this._labelMail.Location = ((System.Drawing.Point)(resources.GetObject("_labelMail.Location")));
			this._labelMail.Name = "_labelMail";
			this._labelMail.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelMail.RightToLeft")));
			this._labelMail.Size = ((System.Drawing.Size)(resources.GetObject("_labelMail.Size")));
			this._labelMail.TabIndex = ((int)(resources.GetObject("_labelMail.TabIndex")));
			this._labelMail.Text = resources.GetString("_labelMail.Text");
			this._labelMail.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelMail.TextAlign")));
			this._labelMail.Visible = ((bool)(resources.GetObject("_labelMail.Visible")));
			// 
			// _linkWeb
			// 
			this._linkWeb.AccessibleDescription = resources.GetString("_linkWeb.AccessibleDescription");
			this._linkWeb.AccessibleName = resources.GetString("_linkWeb.AccessibleName");
			this._linkWeb.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_linkWeb.Anchor")));
			this._linkWeb.AutoSize = ((bool)(resources.GetObject("_linkWeb.AutoSize")));
			this._linkWeb.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_linkWeb.Dock")));
			this._linkWeb.Enabled = ((bool)(resources.GetObject("_linkWeb.Enabled")));
			this._linkWeb.Font = ((System.Drawing.Font)(resources.GetObject("_linkWeb.Font")));
			this._linkWeb.Image = ((System.Drawing.Image)(resources.GetObject("_linkWeb.Image")));
			this._linkWeb.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_linkWeb.ImageAlign")));
			this._linkWeb.ImageIndex = ((int)(resources.GetObject("_linkWeb.ImageIndex")));
			this._linkWeb.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_linkWeb.ImeMode")));
			this._linkWeb.LinkArea = ((System.Windows.Forms.LinkArea)(resources.GetObject("_linkWeb.LinkArea")));
			this._linkWeb.Location = ((System.Drawing.Point)(resources.GetObject("_linkWeb.Location")));
			this._linkWeb.Name = "_linkWeb";
			this._linkWeb.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_linkWeb.RightToLeft")));
			this._linkWeb.Size = ((System.Drawing.Size)(resources.GetObject("_linkWeb.Size")));
			this._linkWeb.TabIndex = ((int)(resources.GetObject("_linkWeb.TabIndex")));
			this._linkWeb.TabStop = true;
			this._linkWeb.Text = resources.GetString("_linkWeb.Text");
			this._linkWeb.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_linkWeb.TextAlign")));
			this._linkWeb.Visible = ((bool)(resources.GetObject("_linkWeb.Visible")));
			this._linkWeb.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this._linkWeb_LinkClicked);
			// 
			// _linkMail
			// 
			this._linkMail.AccessibleDescription = resources.GetString("_linkMail.AccessibleDescription");
			this._linkMail.AccessibleName = resources.GetString("_linkMail.AccessibleName");
			this._linkMail.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_linkMail.Anchor")));
			this._linkMail.AutoSize = ((bool)(resources.GetObject("_linkMail.AutoSize")));
			this._linkMail.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_linkMail.Dock")));
			this._linkMail.Enabled = ((bool)(resources.GetObject("_linkMail.Enabled")));
			this._linkMail.Font = ((System.Drawing.Font)(resources.GetObject("_linkMail.Font")));
			this._linkMail.Image = ((System.Drawing.Image)(resources.GetObject("_linkMail.Image")));
			this._linkMail.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_linkMail.ImageAlign")));
			this._linkMail.ImageIndex = ((int)(resources.GetObject("_linkMail.ImageIndex")));
			this._linkMail.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_linkMail.ImeMode")));
			this._linkMail.LinkArea = ((System.Windows.Forms.LinkArea)(resources.GetObject("_linkMail.LinkArea")));
			this._linkMail.Location = ((System.Drawing.Point)(resources.GetObject("_linkMail.Location")));
			this._linkMail.Name = "_linkMail";
			this._linkMail.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_linkMail.RightToLeft")));
			this._linkMail.Size = ((System.Drawing.Size)(resources.GetObject("_linkMail.Size")));
			this._linkMail.TabIndex = ((int)(resources.GetObject("_linkMail.TabIndex")));
			this._linkMail.TabStop = true;
			this._linkMail.Text = resources.GetString("_linkMail.Text");
			this._linkMail.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_linkMail.TextAlign")));
			this._linkMail.Visible = ((bool)(resources.GetObject("_linkMail.Visible")));
			this._linkMail.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this._linkMail_LinkClicked);
			// 
			// _btnOK
			// 
			this._btnOK.AccessibleDescription = resources.GetString("_btnOK.AccessibleDescription");
			this._btnOK.AccessibleName = resources.GetString("_btnOK.AccessibleName");
			this._btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnOK.Anchor")));
			this._btnOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnOK.BackgroundImage")));
			this._btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._btnOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnOK.Dock")));
			this._btnOK.Enabled = ((bool)(resources.GetObject("_btnOK.Enabled")));
			this._btnOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnOK.FlatStyle")));
			this._btnOK.Font = ((System.Drawing.Font)(resources.GetObject("_btnOK.Font")));
			this._btnOK.Image = ((System.Drawing.Image)(resources.GetObject("_btnOK.Image")));
			this._btnOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnOK.ImageAlign")));
			this._btnOK.ImageIndex = ((int)(resources.GetObject("_btnOK.ImageIndex")));
			this._btnOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnOK.ImeMode")));
			this._btnOK.Location = ((System.Drawing.Point)(resources.GetObject("_btnOK.Location")));
			this._btnOK.Name = "_btnOK";
			this._btnOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnOK.RightToLeft")));
			this._btnOK.Size = ((System.Drawing.Size)(resources.GetObject("_btnOK.Size")));
			this._btnOK.TabIndex = ((int)(resources.GetObject("_btnOK.TabIndex")));
			this._btnOK.Text = resources.GetString("_btnOK.Text");
			this._btnOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnOK.TextAlign")));
			this._btnOK.Visible = ((bool)(resources.GetObject("_btnOK.Visible")));
			// 
			// _btnSysInfo
			// 
			this._btnSysInfo.AccessibleDescription = resources.GetString("_btnSysInfo.AccessibleDescription");
			this._btnSysInfo.AccessibleName = resources.GetString("_btnSysInfo.AccessibleName");
			this._btnSysInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnSysInfo.Anchor")));
			this._btnSysInfo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnSysInfo.BackgroundImage")));
			this._btnSysInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnSysInfo.Dock")));
			this._btnSysInfo.Enabled = ((bool)(resources.GetObject("_btnSysInfo.Enabled")));
			this._btnSysInfo.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnSysInfo.FlatStyle")));
			this._btnSysInfo.Font = ((System.Drawing.Font)(resources.GetObject("_btnSysInfo.Font")));
			this._btnSysInfo.Image = ((System.Drawing.Image)(resources.GetObject("_btnSysInfo.Image")));
			this._btnSysInfo.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnSysInfo.ImageAlign")));
			this._btnSysInfo.ImageIndex = ((int)(resources.GetObject("_btnSysInfo.ImageIndex")));
			this._btnSysInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnSysInfo.ImeMode")));
			this._btnSysInfo.Location = ((System.Drawing.Point)(resources.GetObject("_btnSysInfo.Location")));
			this._btnSysInfo.Name = "_btnSysInfo";
			this._btnSysInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnSysInfo.RightToLeft")));
			this._btnSysInfo.Size = ((System.Drawing.Size)(resources.GetObject("_btnSysInfo.Size")));
			this._btnSysInfo.TabIndex = ((int)(resources.GetObject("_btnSysInfo.TabIndex")));
			this._btnSysInfo.Text = resources.GetString("_btnSysInfo.Text");
			this._btnSysInfo.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnSysInfo.TextAlign")));
			this._btnSysInfo.Visible = ((bool)(resources.GetObject("_btnSysInfo.Visible")));
			this._btnSysInfo.Click += new System.EventHandler(this._btnSysInfo_Click);
			// 
			// ProgramInfo
			// 
			this.AcceptButton = this._btnOK;
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._btnSysInfo);
			this.Controls.Add(this._btnOK);
			this.Controls.Add(this._linkMail);
			this.Controls.Add(this._linkWeb);
			this.Controls.Add(this._labelMail);
			this.Controls.Add(this._labelWeb);
			this.Controls.Add(this._labelProgInfo);
			this.Controls.Add(this._panelHeader);
			this.Controls.Add(this._listProperty);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "ProgramInfo";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Load += new System.EventHandler(this.ProgramInfo_Load);
			this.ResumeLayout(false);
		}
		//*********************************************************************************
		//		End of Method: InitializeComponent
		//*********************************************************************************

		private void ProgramInfo_Load(object sender, System.EventArgs e)
		{
			// Each Add appends the value cell to a row defined in the resources, and rows 0 to 6
			// follow the order of the Items resources.
			_listProperty.Items[0].SubItems.Add(AlvaNo.Common.Configuration.FLVersion);
			
			// For a license count of 3, this yields ",  3 Lizenz(en)", which is appended after the
			// client number in row 3.
			string str = ",  " + Zennelia.Environment.CountLicenses.ToString() + " Lizenz(en)"; ;
			string check = (Zennelia.Environment.IsSSV ? "Ja" : "Nein");

			_listProperty.Items[1].SubItems.Add(AlvaNo.Common.Configuration.AssemblyVersion.ToString());
			_listProperty.Items[2].SubItems.Add(Zennelia.Environment.ClientName);
			_listProperty.Items[3].SubItems.Add(Zennelia.Environment.ClientNumber + str);
			_listProperty.Items[4].SubItems.Add(check);
			_listProperty.Items[5].SubItems.Add("FLM");

            AlvaNo.Common.VersionInfo file_version = new AlvaNo.Common.VersionInfo();
            // The path is joined by plain concatenation, so ExePath must already end with a
            // separator.
            file_version.File = Zennelia.Environment.ExePath + "FLDB900.dll";
			_listProperty.Items[6].SubItems.Add(file_version.FileVersion);
		}

		private void _linkMail_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			_linkMail.LinkVisited = true;
			// The recipient is the link's visible text, and the subject and body are fixed
			// strings.
			MailClient maillc = new MailClient();
			maillc.To = _linkMail.Text;
			maillc.Subject = "Bitte ausfüllen";
			maillc.Body = "Hier Text eingeben";
			maillc.Send();
		}

		private void _linkWeb_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			_linkWeb.LinkVisited = true;
			// The link's visible text is the file or address the shell is asked to open.
			Zennelia.Common.ShellExecute.ShowFile(_linkWeb.Text, null, false);
		}

		private void _btnSysInfo_Click(object sender, System.EventArgs e)
		{
			RegistryKey rkHKLM = Registry.LocalMachine;
			// Looks first for the MSINFO value under Shared Tools Location, then for PATH under
			// Shared Tools\MSINFO, and opens both keys read-only.
			RegistryKey rkSubKey = rkHKLM.OpenSubKey("SOFTWARE\\Microsoft\\Shared Tools Location", false);
			// The as-cast turns a missing key or a non-string value into null, which triggers the
			// second lookup.
			string strKeyValue = (rkSubKey != null ? rkSubKey.GetValue("MSINFO") as string : null);
			if (strKeyValue == (string)null)
			{
				rkSubKey = rkHKLM.OpenSubKey("SOFTWARE\\Microsoft\\Shared Tools\\MSINFO", false);
				strKeyValue = (rkSubKey != null ? rkSubKey.GetValue("PATH") as string : null);
				if (strKeyValue == (string)null)
				{
					// If neither registry entry yields a path, the click does nothing.
					return;
				}
			}
			System.Diagnostics.Process.Start(strKeyValue);
		}

		/// <summary>
		/// Each setter replaces the second cell of a fixed row, so it throws if that row has fewer
		/// than two cells.
		/// </summary>
		public string NameIntern
		{
			set
			{
				_listProperty.Items[5].SubItems[1].Text = value;	
			}
		}
		public string VersionProgram 
		{
			set 
			{
				_listProperty.Items[0].SubItems[1].Text = value;	
			}
		}
		public string VersionBuild 
		{
			set 
			{
				_listProperty.Items[1].SubItems[1].Text = value;	
			}
		}

		public string SetVersionFLDB 
		{
			set 
			{
			}
		}

		public int LizenzCount
		{
			set
			{
				_listProperty.Items[2].SubItems[1].Text = value.ToString();	
			}
		}
		public string ClientName
		{
			set 
			{
				_listProperty.Items[2].SubItems[1].Text = value;	
			}
		}
		public string ClientNumber
		{
			set 
			{
				_listProperty.Items[3].SubItems[1].Text = value;	
			}
		}
		public bool ClientSSV
		{
			set 
			{
				// Shows the flag with the same Ja/Nein text that Load uses.
				_listProperty.Items[4].SubItems[1].Text = value ? "Ja" : "Nein";	
			}
		}
	}
}
