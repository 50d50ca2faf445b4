/*
 * Settings panel where the user picks a desktop language and an output language from the languages
 * FLDisk reports. On Load it fills a SortedList that maps each culture display name to its
 * language ID, fills both combo boxes in that name order, and shows the current FLDisk settings.
 * LanguageShell and LanguageOut translate between combo text and IDs. Save writes both back to
 * FLDisk, but only after Load has run.
 */
using System;
using System.Resources;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Globalization;


using Zennelia.API;

namespace AlvaNo.Common.Dialog.Settings
{
	public class PanelLanguage : Zennelia.Controls.ButtonListPanel
	{
		bool				_load;
		
		SortedList			_cultures;
		uint				_shellID;
		uint				_outID;
		
		private System.Windows.Forms.ComboBox _comboOutput;
		private System.Windows.Forms.Label _labelOutput;
		private System.Windows.Forms.Label _labelDesktop;
		private System.Windows.Forms.ComboBox _comboDesktop;
		private Zennelia.Controls.RoundGroupBox _grpBoxLanguage;

		private System.ComponentModel.IContainer components;

		#region Konstruktion/Initialisierung ------------------------------------
		public PanelLanguage()
		{
			_cultures = new SortedList();  
			InitializeComponent();

			// noch nix geladen
			_load = false;
		}
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) 
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		private void InitializeComponent()
		{
			ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelLanguage));
			this._comboOutput = new System.Windows.Forms.ComboBox();
			this._comboDesktop = new System.Windows.Forms.ComboBox();
			this._labelOutput = new System.Windows.Forms.Label();
			this._labelDesktop = new System.Windows.Forms.Label();
			this._grpBoxLanguage = new Zennelia.Controls.RoundGroupBox();
			this._grpBoxLanguage.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// _comboOutput
			// 
			this._comboOutput.AccessibleDescription = resources.GetString("_comboOutput.AccessibleDescription");
			this._comboOutput.AccessibleName = resources.GetString("_comboOutput.AccessibleName");
			this._comboOutput.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboOutput.Anchor")));
			this._comboOutput.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboOutput.BackgroundImage")));
			this._comboOutput.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboOutput.Dock")));
			this._comboOutput.Enabled = ((bool)(resources.GetObject("_comboOutput.Enabled")));
			this._comboOutput.Font = ((System.Drawing.Font)(resources.GetObject("_comboOutput.Font")));
			this._comboOutput.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboOutput.ImeMode")));
			this._comboOutput.IntegralHeight = ((bool)(resources.GetObject("_comboOutput.IntegralHeight")));
			this._comboOutput.ItemHeight = ((int)(resources.GetObject("_comboOutput.ItemHeight")));
			this._comboOutput.Location = ((System.Drawing.Point)(resources.GetObject("_comboOutput.Location")));
			this._comboOutput.MaxDropDownItems = ((int)(resources.GetObject("_comboOutput.MaxDropDownItems")));
			this._comboOutput.MaxLength = ((int)(resources.GetObject("_comboOutput.MaxLength")));
			this._comboOutput.Name = "_comboOutput";
			this._comboOutput.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboOutput.RightToLeft")));
			this._comboOutput.Size = ((System.Drawing.Size)(resources.GetObject("_comboOutput.Size")));
			this._comboOutput.TabIndex = ((int)(resources.GetObject("_comboOutput.TabIndex")));
			this._comboOutput.Text = resources.GetString("_comboOutput.Text");
			this._comboOutput.Visible = ((bool)(resources.GetObject("_comboOutput.Visible")));
			// 
			// _comboDesktop
			// 
			this._comboDesktop.AccessibleDescription = resources.GetString("_comboDesktop.AccessibleDescription");
			this._comboDesktop.AccessibleName = resources.GetString("_comboDesktop.AccessibleName");
			this._comboDesktop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboDesktop.Anchor")));
			this._comboDesktop.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboDesktop.BackgroundImage")));
			this._comboDesktop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboDesktop.Dock")));
			this._comboDesktop.Enabled = ((bool)(resources.GetObject("_comboDesktop.Enabled")));
			this._comboDesktop.Font = ((System.Drawing.Font)(resources.GetObject("_comboDesktop.Font")));
			this._comboDesktop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboDesktop.ImeMode")));
			this._comboDesktop.IntegralHeight = ((bool)(resources.GetObject("_comboDesktop.IntegralHeight")));
			this._comboDesktop.ItemHeight = ((int)(resources.GetObject("_comboDesktop.ItemHeight")));
			this._comboDesktop.Location = ((System.Drawing.Point)(resources.GetObject("_comboDesktop.Location")));
			this._comboDesktop.MaxDropDownItems = ((int)(resources.GetObject("_comboDesktop.MaxDropDownItems")));
			this._comboDesktop.MaxLength = ((int)(resources.GetObject("_comboDesktop.MaxLength")));
			this._comboDesktop.Name = "_comboDesktop";
			this._comboDesktop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboDesktop.RightToLeft")));
			this._comboDesktop.Size = ((System.Drawing.Size)(resources.GetObject("_comboDesktop.Size")));
			this._comboDesktop.TabIndex = ((int)(resources.GetObject("_comboDesktop.TabIndex")));
			this._comboDesktop.Text = resources.GetString("_comboDesktop.Text");
			this._comboDesktop.Visible = ((bool)(resources.GetObject("_comboDesktop.Visible")));
			// 
			// _labelOutput
			// 
			this._labelOutput.AccessibleDescription = resources.GetString("_labelOutput.AccessibleDescription");
			this._labelOutput.AccessibleName = resources.GetString("_labelOutput.AccessibleName");
			this._labelOutput.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelOutput.Anchor")));
			this._labelOutput.AutoSize = ((bool)(resources.GetObject("_labelOutput.AutoSize")));
			this._labelOutput.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelOutput.Dock")));
			this._labelOutput.Enabled = ((bool)(resources.GetObject("_labelOutput.Enabled")));
			this._labelOutput.Font = ((System.Drawing.Font)(resources.GetObject("_labelOutput.Font")));
			this._labelOutput.Image = ((System.Drawing.Image)(resources.GetObject("_labelOutput.Image")));
			this._labelOutput.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOutput.ImageAlign")));
			this._labelOutput.ImageIndex = ((int)(resources.GetObject("_labelOutput.ImageIndex")));
			this._labelOutput.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelOutput.ImeMode")));
			this._labelOutput.Location = ((System.Drawing.Point)(resources.GetObject("_labelOutput.Location")));
			this._labelOutput.Name = "_labelOutput";
			this._labelOutput.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelOutput.RightToLeft")));
			this._labelOutput.Size = ((System.Drawing.Size)(resources.GetObject("_labelOutput.Size")));
			this._labelOutput.TabIndex = ((int)(resources.GetObject("_labelOutput.TabIndex")));
			this._labelOutput.Text = resources.GetString("_labelOutput.Text");
			this._labelOutput.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOutput.TextAlign")));
			this._labelOutput.Visible = ((bool)(resources.GetObject("_labelOutput.Visible")));
			// 
			// _labelDesktop
			// 
			this._labelDesktop.AccessibleDescription = resources.GetString("_labelDesktop.AccessibleDescription");
			this._labelDesktop.AccessibleName = resources.GetString("_labelDesktop.AccessibleName");
			this._labelDesktop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDesktop.Anchor")));
			this._labelDesktop.AutoSize = ((bool)(resources.GetObject("_labelDesktop.AutoSize")));
			this._labelDesktop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDesktop.Dock")));
			this._labelDesktop.Enabled = ((bool)(resources.GetObject("_labelDesktop.Enabled")));
			this._labelDesktop.Font = ((System.Drawing.Font)(resources.GetObject("_labelDesktop.Font")));
			this._labelDesktop.Image = ((System.Drawing.Image)(resources.GetObject("_labelDesktop.Image")));
			this._labelDesktop.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDesktop.ImageAlign")));
			this._labelDesktop.ImageIndex = ((int)(resources.GetObject("_labelDesktop.ImageIndex")));
			this._labelDesktop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDesktop.ImeMode")));
			this._labelDesktop.Location = ((System.Drawing.Point)(resources.GetObject("_labelDesktop.Location")));
			this._labelDesktop.Name = "_labelDesktop";
			this._labelDesktop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDesktop.RightToLeft")));
			this._labelDesktop.Size = ((System.Drawing.Size)(resources.GetObject("_labelDesktop.Size")));
			this._labelDesktop.TabIndex = ((int)(resources.GetObject("_labelDesktop.TabIndex")));
			this._labelDesktop.Text = resources.GetString("_labelDesktop.Text");
			this._labelDesktop.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDesktop.TextAlign")));
			this._labelDesktop.Visible = ((bool)(resources.GetObject("_labelDesktop.Visible")));
			// 
			// _grpBoxLanguage
			// 
			this._grpBoxLanguage.AccessibleDescription = resources.GetString("_grpBoxLanguage.AccessibleDescription");
			this._grpBoxLanguage.AccessibleName = resources.GetString("_grpBoxLanguage.AccessibleName");
			this._grpBoxLanguage.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxLanguage.Anchor")));
			this._grpBoxLanguage.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxLanguage.BackgroundImage")));
			this._grpBoxLanguage.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxLanguage.Controls.Add(this._labelDesktop);
			this._grpBoxLanguage.Controls.Add(this._labelOutput);
			this._grpBoxLanguage.Controls.Add(this._comboDesktop);
			this._grpBoxLanguage.Controls.Add(this._comboOutput);
			this._grpBoxLanguage.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxLanguage.Dock")));
			this._grpBoxLanguage.Enabled = ((bool)(resources.GetObject("_grpBoxLanguage.Enabled")));
			this._grpBoxLanguage.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxLanguage.Font")));
			this._grpBoxLanguage.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxLanguage.ImeMode")));
			this._grpBoxLanguage.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxLanguage.Location")));
			this._grpBoxLanguage.Name = "_grpBoxLanguage";
			this._grpBoxLanguage.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxLanguage.RightToLeft")));
			this._grpBoxLanguage.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxLanguage.Size")));
			this._grpBoxLanguage.TabIndex = ((int)(resources.GetObject("_grpBoxLanguage.TabIndex")));
			this._grpBoxLanguage.TabStop = false;
			this._grpBoxLanguage.Text = resources.GetString("_grpBoxLanguage.Text");
			this._grpBoxLanguage.Visible = ((bool)(resources.GetObject("_grpBoxLanguage.Visible")));
			// 
			// PanelLanguage
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._grpBoxLanguage);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "PanelLanguage";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.Load += new System.EventHandler(this.PanelLanguage_Load);
			this._grpBoxLanguage.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		#region Event-Behandlung --------------------------------------------
		/// <summary>
		/// IDs are read with FirstLanguageID and NextLanguageID until 0 is returned, and each
		/// becomes a CultureInfo by number. When two IDs share a display name, only the later ID is
		/// kept.
		/// </summary>
		private void PanelLanguage_Load(object sender, System.EventArgs e)
		{
			uint	langID = FLDisk.FirstLanguageID();
			_cultures.Clear();
			while(langID != 0)
			{
				CultureInfo		culture = new CultureInfo((int) langID); 
				_cultures[culture.DisplayName] = langID;
				langID = FLDisk.NextLanguageID();
			}

			for(int i=0;i<_cultures.Count;i++)
			{
				string name = (string) _cultures.GetKey(i);
				_comboDesktop.Items.Add(name);
				_comboOutput.Items.Add(name);
			}

			LanguageShell = FLDisk.LanguageShell();
			LanguageOut = FLDisk.LanguageOut();
			
			_load = true;
		}
		#endregion

		#region Methoden -----------------------------------------------------
		/// <summary>
		/// Before Load the combos are empty, so the _load guard stops Save from writing values the
		/// panel never showed.
		/// </summary>
		public void Save()
		{
			if(_load)
			{
				FLDisk.SetLanguageShell(LanguageShell);
				FLDisk.SetLanguageOut(LanguageOut);	
			}
		}
		#endregion

		#region privat Methoden ----------------------------------------------
		/// <summary>
		/// liefert die Sprach-Bezeichnung auf Grund der Sprach-ID
		/// </summary>
		/// <param name="id"></param>
		/// <returns>Bezeichnung der Sprache</returns>
		private string NameFromID(uint id)
		{
			// Linear search over the ID values. An unknown ID yields an empty string, which blanks
			// the combo.
			for(int i=0;i<_cultures.Count;i++)	
			{
				if((uint) _cultures.GetByIndex(i) == id)
				{
					return (string) _cultures.GetKey(i);
				}
			}
			return "";
		}
		#endregion
		
		#region Properties ------------------------------------------------------
		/// <summary>
		/// gibt die Sprach-ID für die Oberfläche zurück
		/// </summary>
		public uint LanguageShell
		{
			get
			{
				// Combo text that names a listed language gives that language's ID. Otherwise the
				// last value set is returned, so an ID with no listed name survives Save
				// unchanged.
				return _cultures.ContainsKey(_comboDesktop.Text) ? (uint) _cultures[_comboDesktop.Text] : _shellID;
			}
			set
			{
				_shellID = value;
				string name = NameFromID(value);

				_comboDesktop.Text = name;
			}
		}
		/// <summary>
		/// gibt die Sprach-ID für den Ausdruck/Export zurück
		/// </summary>
		public uint LanguageOut
		{
			get
			{
				return _cultures.ContainsKey(_comboOutput.Text) ? (uint) _cultures[_comboOutput.Text] : _outID;
			}
			set
			{
				_outID = value;
				string name = NameFromID(value);

				_comboOutput.Text = name;
			}
		}
		#endregion
	}
}
