/*
 * A settings panel that chooses what is shown at start and how many recent entries are kept.
 * InitializeComponent builds one group box with four radio buttons and a 1 to 10 up-down, then
 * wires the Load handler. Load fills the controls from the stored profile and the disk settings.
 * StartOption and CountRecent translate between the controls and plain values, and Save writes
 * those values back, so Save has something to write only after Load has run.
 */
namespace AlvaNo.Common.Dialog.Settings
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using Zennelia.Controls;
	using Zennelia.API;

	/// <summary>
	/// PanelControl.
	/// </summary>
	public class PanelControl : ButtonListPanel
	{
		/// <summary>
		/// The member names are what Load parses from the profile and what Save stores, so renaming
		/// a member breaks settings that were already saved.
		/// </summary>
		public enum StartEnum
		{
			LastUsed,
			Project,
			Document,
			Program
		}

		private System.Windows.Forms.RadioButton _radioProjekt;
		private System.Windows.Forms.RadioButton _radioProgramms;
		private System.Windows.Forms.RadioButton _radioDocument;
		private System.Windows.Forms.NumericUpDown _upDownRecent;
		private System.Windows.Forms.Label _labelRecent1;
		private System.Windows.Forms.Label _labelRecent2;
		private System.Windows.Forms.RadioButton _radioLastUsed;
		private RoundGroupBox _grpBoxStart;
		private System.ComponentModel.IContainer components;

		public PanelControl()
		{
			InitializeComponent();
		}

		#region IDisposable
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion

		#region Vom Windows Form-Designer generierter Code
		/// <summary> 
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelControl));
			this._grpBoxStart = new RoundGroupBox();
			this._radioLastUsed = new System.Windows.Forms.RadioButton();
			this._labelRecent2 = new System.Windows.Forms.Label();
			this._upDownRecent = new System.Windows.Forms.NumericUpDown();
			this._labelRecent1 = new System.Windows.Forms.Label();
			this._radioDocument = new System.Windows.Forms.RadioButton();
			this._radioProgramms = new System.Windows.Forms.RadioButton();
			this._radioProjekt = new System.Windows.Forms.RadioButton();
			this._grpBoxStart.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._upDownRecent)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// _grpBoxStart
			// 
			this._grpBoxStart.AccessibleDescription = resources.GetString("_grpBoxStart.AccessibleDescription");
			this._grpBoxStart.AccessibleName = resources.GetString("_grpBoxStart.AccessibleName");
			this._grpBoxStart.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxStart.Anchor")));
			this._grpBoxStart.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxStart.BackgroundImage")));
			this._grpBoxStart.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxStart.Controls.Add(this._radioLastUsed);
			this._grpBoxStart.Controls.Add(this._labelRecent2);
			this._grpBoxStart.Controls.Add(this._upDownRecent);
			this._grpBoxStart.Controls.Add(this._labelRecent1);
			this._grpBoxStart.Controls.Add(this._radioDocument);
			this._grpBoxStart.Controls.Add(this._radioProgramms);
			this._grpBoxStart.Controls.Add(this._radioProjekt);
			this._grpBoxStart.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxStart.Dock")));
			this._grpBoxStart.Enabled = ((bool)(resources.GetObject("_grpBoxStart.Enabled")));
			this._grpBoxStart.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxStart.Font")));
			this._grpBoxStart.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxStart.ImeMode")));
			this._grpBoxStart.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxStart.Location")));
			this._grpBoxStart.Name = "_grpBoxStart";
			this._grpBoxStart.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxStart.RightToLeft")));
			this._grpBoxStart.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxStart.Size")));
			this._grpBoxStart.TabIndex = ((int)(resources.GetObject("_grpBoxStart.TabIndex")));
			this._grpBoxStart.TabStop = false;
			this._grpBoxStart.Text = resources.GetString("_grpBoxStart.Text");
			this._grpBoxStart.Visible = ((bool)(resources.GetObject("_grpBoxStart.Visible")));
			// 
			// radioLastUsed
			// 
			this._radioLastUsed.AccessibleDescription = resources.GetString("_radioLastUsed.AccessibleDescription");
			this._radioLastUsed.AccessibleName = resources.GetString("_radioLastUsed.AccessibleName");
			this._radioLastUsed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioLastUsed.Anchor")));
			this._radioLastUsed.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioLastUsed.Appearance")));
			this._radioLastUsed.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioLastUsed.BackgroundImage")));
			this._radioLastUsed.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLastUsed.CheckAlign")));
			this._radioLastUsed.Checked = true;
			this._radioLastUsed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioLastUsed.Dock")));
			this._radioLastUsed.Enabled = ((bool)(resources.GetObject("_radioLastUsed.Enabled")));
			this._radioLastUsed.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioLastUsed.FlatStyle")));
			this._radioLastUsed.Font = ((System.Drawing.Font)(resources.GetObject("_radioLastUsed.Font")));
			this._radioLastUsed.Image = ((System.Drawing.Image)(resources.GetObject("_radioLastUsed.Image")));
			this._radioLastUsed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLastUsed.ImageAlign")));
			this._radioLastUsed.ImageIndex = ((int)(resources.GetObject("_radioLastUsed.ImageIndex")));
			this._radioLastUsed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioLastUsed.ImeMode")));
			this._radioLastUsed.Location = ((System.Drawing.Point)(resources.GetObject("_radioLastUsed.Location")));
			this._radioLastUsed.Name = "_radioLastUsed";
			this._radioLastUsed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioLastUsed.RightToLeft")));
			this._radioLastUsed.Size = ((System.Drawing.Size)(resources.GetObject("_radioLastUsed.Size")));
			this._radioLastUsed.TabIndex = ((int)(resources.GetObject("_radioLastUsed.TabIndex")));
			this._radioLastUsed.TabStop = true;
			this._radioLastUsed.Text = resources.GetString("_radioLastUsed.Text");
			this._radioLastUsed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLastUsed.TextAlign")));
			this._radioLastUsed.Visible = ((bool)(resources.GetObject("_radioLastUsed.Visible")));
			// 
			// labelRecent2
			// 
			this._labelRecent2.AccessibleDescription = resources.GetString("_labelRecent2.AccessibleDescription");
			this._labelRecent2.AccessibleName = resources.GetString("_labelRecent2.AccessibleName");
			this._labelRecent2.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelRecent2.Anchor")));
			this._labelRecent2.AutoSize = ((bool)(resources.GetObject("_labelRecent2.AutoSize")));
			this._labelRecent2.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelRecent2.Dock")));
			this._labelRecent2.Enabled = ((bool)(resources.GetObject("_labelRecent2.Enabled")));
			this._labelRecent2.Font = ((System.Drawing.Font)(resources.GetObject("_labelRecent2.Font")));
			this._labelRecent2.Image = ((System.Drawing.Image)(resources.GetObject("_labelRecent2.Image")));
			this._labelRecent2.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelRecent2.ImageAlign")));
			this._labelRecent2.ImageIndex = ((int)(resources.GetObject("_labelRecent2.ImageIndex")));
			this._labelRecent2.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelRecent2.ImeMode")));
			this._labelRecent2.Location = ((System.Drawing.Point)(resources.GetObject("_labelRecent2.Location")));
			this._labelRecent2.Name = "_labelRecent2";
			this._labelRecent2.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelRecent2.RightToLeft")));
			this._labelRecent2.Size = ((System.Drawing.Size)(resources.GetObject("_labelRecent2.Size")));
			this._labelRecent2.TabIndex = ((int)(resources.GetObject("_labelRecent2.TabIndex")));
			this._labelRecent2.Text = resources.GetString("_labelRecent2.Text");
			this._labelRecent2.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelRecent2.TextAlign")));
			this._labelRecent2.Visible = ((bool)(resources.GetObject("_labelRecent2.Visible")));
			// 
			// upDownRecent
			// 
			this._upDownRecent.AccessibleDescription = resources.GetString("_upDownRecent.AccessibleDescription");
			this._upDownRecent.AccessibleName = resources.GetString("_upDownRecent.AccessibleName");
			this._upDownRecent.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownRecent.Anchor")));
			this._upDownRecent.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownRecent.Dock")));
			this._upDownRecent.Enabled = ((bool)(resources.GetObject("_upDownRecent.Enabled")));
			this._upDownRecent.Font = ((System.Drawing.Font)(resources.GetObject("_upDownRecent.Font")));
			this._upDownRecent.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownRecent.ImeMode")));
			this._upDownRecent.Location = ((System.Drawing.Point)(resources.GetObject("_upDownRecent.Location")));
			this._upDownRecent.Maximum = new System.Decimal(new int[] {
																						 10,
																						 0,
																						 0,
																						 0});
			this._upDownRecent.Minimum = new System.Decimal(new int[] {
																						 1,
																						 0,
																						 0,
																						 0});
			this._upDownRecent.Name = "_upDownRecent";
			this._upDownRecent.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownRecent.RightToLeft")));
			this._upDownRecent.Size = ((System.Drawing.Size)(resources.GetObject("_upDownRecent.Size")));
			this._upDownRecent.TabIndex = ((int)(resources.GetObject("_upDownRecent.TabIndex")));
			this._upDownRecent.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownRecent.TextAlign")));
			this._upDownRecent.ThousandsSeparator = ((bool)(resources.GetObject("_upDownRecent.ThousandsSeparator")));
			this._upDownRecent.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownRecent.UpDownAlign")));
			this._upDownRecent.Value = new System.Decimal(new int[] {
																						5,
																						0,
																						0,
																						0});
			this._upDownRecent.Visible = ((bool)(resources.GetObject("_upDownRecent.Visible")));
			// 
			// labelRecent1
			// 
			this._labelRecent1.AccessibleDescription = resources.GetString("_labelRecent1.AccessibleDescription");
			this._labelRecent1.AccessibleName = resources.GetString("_labelRecent1.AccessibleName");
			this._labelRecent1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelRecent1.Anchor")));
			this._labelRecent1.AutoSize = ((bool)(resources.GetObject("_labelRecent1.AutoSize")));
			this._labelRecent1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelRecent1.Dock")));
			this._labelRecent1.Enabled = ((bool)(resources.GetObject("_labelRecent1.Enabled")));
			this._labelRecent1.Font = ((System.Drawing.Font)(resources.GetObject("_labelRecent1.Font")));
			this._labelRecent1.Image = ((System.Drawing.Image)(resources.GetObject("_labelRecent1.Image")));
			this._labelRecent1.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelRecent1.ImageAlign")));
			this._labelRecent1.ImageIndex = ((int)(resources.GetObject("_labelRecent1.ImageIndex")));
			this._labelRecent1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelRecent1.ImeMode")));
			this._labelRecent1.Location = ((System.Drawing.Point)(resources.GetObject("_labelRecent1.Location")));
			this._labelRecent1.Name = "_labelRecent1";
			this._labelRecent1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelRecent1.RightToLeft")));
			this._labelRecent1.Size = ((System.Drawing.Size)(resources.GetObject("_labelRecent1.Size")));
			this._labelRecent1.TabIndex = ((int)(resources.GetObject("_labelRecent1.TabIndex")));
			this._labelRecent1.Text = resources.GetString("_labelRecent1.Text");
			this._labelRecent1.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelRecent1.TextAlign")));
			this._labelRecent1.Visible = ((bool)(resources.GetObject("_labelRecent1.Visible")));
			// 
			// radioDocument
			// 
			this._radioDocument.AccessibleDescription = resources.GetString("_radioDocument.AccessibleDescription");
			this._radioDocument.AccessibleName = resources.GetString("_radioDocument.AccessibleName");
			this._radioDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioDocument.Anchor")));
			this._radioDocument.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioDocument.Appearance")));
			this._radioDocument.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioDocument.BackgroundImage")));
			this._radioDocument.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioDocument.CheckAlign")));
			this._radioDocument.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioDocument.Dock")));
			this._radioDocument.Enabled = ((bool)(resources.GetObject("_radioDocument.Enabled")));
			this._radioDocument.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioDocument.FlatStyle")));
			this._radioDocument.Font = ((System.Drawing.Font)(resources.GetObject("_radioDocument.Font")));
			this._radioDocument.Image = ((System.Drawing.Image)(resources.GetObject("_radioDocument.Image")));
			this._radioDocument.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioDocument.ImageAlign")));
			this._radioDocument.ImageIndex = ((int)(resources.GetObject("_radioDocument.ImageIndex")));
			this._radioDocument.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioDocument.ImeMode")));
			this._radioDocument.Location = ((System.Drawing.Point)(resources.GetObject("_radioDocument.Location")));
			this._radioDocument.Name = "_radioDocument";
			this._radioDocument.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioDocument.RightToLeft")));
			this._radioDocument.Size = ((System.Drawing.Size)(resources.GetObject("_radioDocument.Size")));
			this._radioDocument.TabIndex = ((int)(resources.GetObject("_radioDocument.TabIndex")));
			this._radioDocument.Text = resources.GetString("_radioDocument.Text");
			this._radioDocument.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioDocument.TextAlign")));
			this._radioDocument.Visible = ((bool)(resources.GetObject("_radioDocument.Visible")));
			// 
			// _radioProgramms
			// 
			this._radioProgramms.AccessibleDescription = resources.GetString("_radioProgramms.AccessibleDescription");
			this._radioProgramms.AccessibleName = resources.GetString("_radioProgramms.AccessibleName");
			this._radioProgramms.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioProgramms.Anchor")));
			this._radioProgramms.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioProgramms.Appearance")));
			this._radioProgramms.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioProgramms.BackgroundImage")));
			this._radioProgramms.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioProgramms.CheckAlign")));
			this._radioProgramms.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioProgramms.Dock")));
			this._radioProgramms.Enabled = ((bool)(resources.GetObject("_radioProgramms.Enabled")));
			this._radioProgramms.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioProgramms.FlatStyle")));
			this._radioProgramms.Font = ((System.Drawing.Font)(resources.GetObject("_radioProgramms.Font")));
			this._radioProgramms.Image = ((System.Drawing.Image)(resources.GetObject("_radioProgramms.Image")));
			this._radioProgramms.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioProgramms.ImageAlign")));
			this._radioProgramms.ImageIndex = ((int)(resources.GetObject("_radioProgramms.ImageIndex")));
			this._radioProgramms.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioProgramms.ImeMode")));
			this._radioProgramms.Location = ((System.Drawing.Point)(resources.GetObject("_radioProgramms.Location")));
			this._radioProgramms.Name = "_radioProgramms";
			this._radioProgramms.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioProgramms.RightToLeft")));
			this._radioProgramms.Size = ((System.Drawing.Size)(resources.GetObject("_radioProgramms.Size")));
			this._radioProgramms.TabIndex = ((int)(resources.GetObject("_radioProgramms.TabIndex")));
			this._radioProgramms.Text = resources.GetString("_radioProgramms.Text");
			this._radioProgramms.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioProgramms.TextAlign")));
			this._radioProgramms.Visible = ((bool)(resources.GetObject("_radioProgramms.Visible")));
			// 
			// radioProjekt
			// 
			this._radioProjekt.AccessibleDescription = resources.GetString("_radioProjekt.AccessibleDescription");
			this._radioProjekt.AccessibleName = resources.GetString("_radioProjekt.AccessibleName");
			this._radioProjekt.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioProjekt.Anchor")));
			this._radioProjekt.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioProjekt.Appearance")));
			this._radioProjekt.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioProjekt.BackgroundImage")));
			this._radioProjekt.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioProjekt.CheckAlign")));
			this._radioProjekt.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioProjekt.Dock")));
			this._radioProjekt.Enabled = ((bool)(resources.GetObject("_radioProjekt.Enabled")));
			this._radioProjekt.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioProjekt.FlatStyle")));
			this._radioProjekt.Font = ((System.Drawing.Font)(resources.GetObject("_radioProjekt.Font")));
			this._radioProjekt.Image = ((System.Drawing.Image)(resources.GetObject("_radioProjekt.Image")));
			this._radioProjekt.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioProjekt.ImageAlign")));
			this._radioProjekt.ImageIndex = ((int)(resources.GetObject("_radioProjekt.ImageIndex")));
			this._radioProjekt.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioProjekt.ImeMode")));
			this._radioProjekt.Location = ((System.Drawing.Point)(resources.GetObject("_radioProjekt.Location")));
			this._radioProjekt.Name = "_radioProjekt";
			this._radioProjekt.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioProjekt.RightToLeft")));
			this._radioProjekt.Size = ((System.Drawing.Size)(resources.GetObject("_radioProjekt.Size")));
			this._radioProjekt.TabIndex = ((int)(resources.GetObject("_radioProjekt.TabIndex")));
			this._radioProjekt.Text = resources.GetString("_radioProjekt.Text");
			this._radioProjekt.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioProjekt.TextAlign")));
			this._radioProjekt.Visible = ((bool)(resources.GetObject("_radioProjekt.Visible")));
			// 
			// PanelControl
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._grpBoxStart);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "PanelControl";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.Load += new System.EventHandler(this.PanelControl_Load);
			this._grpBoxStart.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._upDownRecent)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
		
		}
		#endregion

		private void PanelControl_Load(object sender, System.EventArgs e)
		{
			// A missing entry falls back to "Document", so a first start selects the document
			// radio button.
			string option = MainFrame.Profile.Load("Config", "StartOption", StartEnum.Document.ToString());

			// The parse ignores case, so "project" and "Project" both give Project; a string that
			// matches no member makes Enum.Parse throw.
			StartOption = (StartEnum)Enum.Parse(typeof(StartEnum), option, true);
			// The stored count must lie within the up-down's 1 to 10 range, or the CountRecent
			// setter throws; a missing entry gives 5, the designer default.
			CountRecent = (int)FLDisk.Setting("MRUCount", 5);		
			// Setting Modified here means Save writes both values on any save after this load,
			// even if the user changed nothing.
			Modified = true;
		}

		public void Save()
		{
			if (Modified)
			{
				MainFrame.Profile.Save("Config", "StartOption", StartOption.ToString(), true);
				FLDisk.SetSetting("MRUCount", CountRecent);
			}
		}

		/// <summary>
		/// The getter reports LastUsed whenever none of the other three buttons is checked.
		/// </summary>
		public StartEnum StartOption
		{
			get
			{
				StartEnum rc = StartEnum.LastUsed;

				if (_radioProjekt.Checked)
				{
					rc = StartEnum.Project;
				}
				else if (_radioDocument.Checked)
				{
					rc = StartEnum.Document;
				}
				else if (_radioProgramms.Checked)
				{
					rc = StartEnum.Program;
				}

				return rc;
			}
			set
			{
				switch (value)
				{
					case StartEnum.LastUsed:
						_radioLastUsed.Checked = true;
						break;

					case StartEnum.Document:
						_radioDocument.Checked = true;
						break;

					case StartEnum.Program:
						_radioProgramms.Checked = true;
						break;

					// Project and any value outside the enum both check the project button.
					default:
						_radioProjekt.Checked = true;
						break;
				}
			}
		}

		public int CountRecent
		{
			get
			{
				return (int)_upDownRecent.Value;
			}
			set
			{
				// NumericUpDown throws ArgumentOutOfRangeException outside Minimum 1 and Maximum
				// 10.
				_upDownRecent.Value = value;
			}
		}
	}
}
