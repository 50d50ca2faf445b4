/*
 * Windows Forms dialog where the user chooses, with two radio buttons, whether a project is
 * frozen, beside a read-only info text. Layout and texts are loaded from localized resources in
 * InitializeComponent. Freeze reads and writes the radio pair, and OK or Cancel closes the dialog
 * with the matching DialogResult, also reachable through Enter and Escape.
 */
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Zennelia.Controls;

namespace AlvaNo.Document.Dialog
{
	/// <summary>
	/// Dialog zum Sperren und Entsperren eines Projekts.
	/// </summary>
	public class ProjectFreeze : System.Windows.Forms.Form
	{
		private System.Windows.Forms.RadioButton _radioFreezeOn;
		private System.Windows.Forms.RadioButton _radioFreezeOff;
		private System.Windows.Forms.TextBox _textInfo;
		private Zennelia.Controls.RoundGroupBox _groupFreeze;
		private Zennelia.Controls.RoundGroupBox _groupInfo;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonESC;

		/// <summary>
		/// Never assigned in InitializeComponent, so it stays null and Dispose skips it.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Benutzerdefinierter Konstruktor
		/// </summary>
		public ProjectFreeze()
		{
			//
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();
		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if(disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ProjectFreeze));
			this._radioFreezeOn = new System.Windows.Forms.RadioButton();
			this._radioFreezeOff = new System.Windows.Forms.RadioButton();
			this._textInfo = new System.Windows.Forms.TextBox();
			this._groupFreeze = new Zennelia.Controls.RoundGroupBox();
			this._groupInfo = new Zennelia.Controls.RoundGroupBox();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._groupFreeze.SuspendLayout();
			this._groupInfo.SuspendLayout();
			this.SuspendLayout();
			// 
			// _radioFreezeOn
			// 
			this._radioFreezeOn.AccessibleDescription = resources.GetString("_radioFreezeOn.AccessibleDescription");
			this._radioFreezeOn.AccessibleName = resources.GetString("_radioFreezeOn.AccessibleName");
			this._radioFreezeOn.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioFreezeOn.Anchor")));
			this._radioFreezeOn.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioFreezeOn.Appearance")));
			this._radioFreezeOn.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioFreezeOn.BackgroundImage")));
			this._radioFreezeOn.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioFreezeOn.CheckAlign")));
			this._radioFreezeOn.Checked = true;
			this._radioFreezeOn.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioFreezeOn.Dock")));
			this._radioFreezeOn.Enabled = ((bool)(resources.GetObject("_radioFreezeOn.Enabled")));
			this._radioFreezeOn.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioFreezeOn.FlatStyle")));
			this._radioFreezeOn.Font = ((System.Drawing.Font)(resources.GetObject("_radioFreezeOn.Font")));
			this._radioFreezeOn.Image = ((System.Drawing.Image)(resources.GetObject("_radioFreezeOn.Image")));
			this._radioFreezeOn.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioFreezeOn.ImageAlign")));
			this._radioFreezeOn.ImageIndex = ((int)(resources.GetObject("_radioFreezeOn.ImageIndex")));
			this._radioFreezeOn.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioFreezeOn.ImeMode")));
			this._radioFreezeOn.Location = ((System.Drawing.Point)(resources.GetObject("_radioFreezeOn.Location")));
			this._radioFreezeOn.Name = "_radioFreezeOn";
			this._radioFreezeOn.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioFreezeOn.RightToLeft")));
			this._radioFreezeOn.Size = ((System.Drawing.Size)(resources.GetObject("_radioFreezeOn.Size")));
			this._radioFreezeOn.TabIndex = ((int)(resources.GetObject("_radioFreezeOn.TabIndex")));
			this._radioFreezeOn.TabStop = true;
			this._radioFreezeOn.Text = resources.GetString("_radioFreezeOn.Text");
			this._radioFreezeOn.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioFreezeOn.TextAlign")));
			this._radioFreezeOn.Visible = ((bool)(resources.GetObject("_radioFreezeOn.Visible")));
			// 
			// _radioFreezeOff
			// 
			this._radioFreezeOff.AccessibleDescription = resources.GetString("_radioFreezeOff.AccessibleDescription");
			this._radioFreezeOff.AccessibleName = resources.GetString("_radioFreezeOff.AccessibleName");
			this._radioFreezeOff.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioFreezeOff.Anchor")));
			this._radioFreezeOff.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioFreezeOff.Appearance")));
			this._radioFreezeOff.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioFreezeOff.BackgroundImage")));
			this._radioFreezeOff.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioFreezeOff.CheckAlign")));
			this._radioFreezeOff.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioFreezeOff.Dock")));
			this._radioFreezeOff.Enabled = ((bool)(resources.GetObject("_radioFreezeOff.Enabled")));
			this._radioFreezeOff.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioFreezeOff.FlatStyle")));
			this._radioFreezeOff.Font = ((System.Drawing.Font)(resources.GetObject("_radioFreezeOff.Font")));
			this._radioFreezeOff.Image = ((System.Drawing.Image)(resources.GetObject("_radioFreezeOff.Image")));
			this._radioFreezeOff.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioFreezeOff.ImageAlign")));
			this._radioFreezeOff.ImageIndex = ((int)(resources.GetObject("_radioFreezeOff.ImageIndex")));
			this._radioFreezeOff.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioFreezeOff.ImeMode")));
			this._radioFreezeOff.Location = ((System.Drawing.Point)(resources.GetObject("_radioFreezeOff.Location")));
			this._radioFreezeOff.Name = "_radioFreezeOff";
			this._radioFreezeOff.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioFreezeOff.RightToLeft")));
			this._radioFreezeOff.Size = ((System.Drawing.Size)(resources.GetObject("_radioFreezeOff.Size")));
			this._radioFreezeOff.TabIndex = ((int)(resources.GetObject("_radioFreezeOff.TabIndex")));
			this._radioFreezeOff.Text = resources.GetString("_radioFreezeOff.Text");
			this._radioFreezeOff.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioFreezeOff.TextAlign")));
			this._radioFreezeOff.Visible = ((bool)(resources.GetObject("_radioFreezeOff.Visible")));
			// 
			// _textInfo
			// 
			this._textInfo.AccessibleDescription = resources.GetString("_textInfo.AccessibleDescription");
			this._textInfo.AccessibleName = resources.GetString("_textInfo.AccessibleName");
			this._textInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textInfo.Anchor")));
			this._textInfo.AutoSize = ((bool)(resources.GetObject("_textInfo.AutoSize")));
			this._textInfo.BackColor = System.Drawing.SystemColors.Control;
			this._textInfo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textInfo.BackgroundImage")));
			this._textInfo.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._textInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textInfo.Dock")));
			this._textInfo.Enabled = ((bool)(resources.GetObject("_textInfo.Enabled")));
			this._textInfo.Font = ((System.Drawing.Font)(resources.GetObject("_textInfo.Font")));
			this._textInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textInfo.ImeMode")));
			this._textInfo.Location = ((System.Drawing.Point)(resources.GetObject("_textInfo.Location")));
			this._textInfo.MaxLength = ((int)(resources.GetObject("_textInfo.MaxLength")));
			this._textInfo.Multiline = ((bool)(resources.GetObject("_textInfo.Multiline")));
			this._textInfo.Name = "_textInfo";
			this._textInfo.PasswordChar = ((char)(resources.GetObject("_textInfo.PasswordChar")));
			this._textInfo.ReadOnly = true;
			this._textInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textInfo.RightToLeft")));
			this._textInfo.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textInfo.ScrollBars")));
			this._textInfo.Size = ((System.Drawing.Size)(resources.GetObject("_textInfo.Size")));
			this._textInfo.TabIndex = ((int)(resources.GetObject("_textInfo.TabIndex")));
			this._textInfo.TabStop = false;
			this._textInfo.Text = resources.GetString("_textInfo.Text");
			this._textInfo.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textInfo.TextAlign")));
			this._textInfo.Visible = ((bool)(resources.GetObject("_textInfo.Visible")));
			this._textInfo.WordWrap = ((bool)(resources.GetObject("_textInfo.WordWrap")));
			// 
			// _groupFreeze
			// 
			this._groupFreeze.AccessibleDescription = resources.GetString("_groupFreeze.AccessibleDescription");
			this._groupFreeze.AccessibleName = resources.GetString("_groupFreeze.AccessibleName");
			this._groupFreeze.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupFreeze.Anchor")));
			this._groupFreeze.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupFreeze.BackgroundImage")));
			this._groupFreeze.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupFreeze.Controls.Add(this._radioFreezeOff);
			this._groupFreeze.Controls.Add(this._radioFreezeOn);
			this._groupFreeze.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupFreeze.Dock")));
			this._groupFreeze.Enabled = ((bool)(resources.GetObject("_groupFreeze.Enabled")));
			this._groupFreeze.Font = ((System.Drawing.Font)(resources.GetObject("_groupFreeze.Font")));
			this._groupFreeze.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupFreeze.ImeMode")));
			this._groupFreeze.Location = ((System.Drawing.Point)(resources.GetObject("_groupFreeze.Location")));
			this._groupFreeze.Name = "_groupFreeze";
			this._groupFreeze.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupFreeze.RightToLeft")));
			this._groupFreeze.Size = ((System.Drawing.Size)(resources.GetObject("_groupFreeze.Size")));
			this._groupFreeze.TabIndex = ((int)(resources.GetObject("_groupFreeze.TabIndex")));
			this._groupFreeze.TabStop = false;
			this._groupFreeze.Text = resources.GetString("_groupFreeze.Text");
			this._groupFreeze.Visible = ((bool)(resources.GetObject("_groupFreeze.Visible")));
			// 
			// _groupInfo
			// 
			this._groupInfo.AccessibleDescription = resources.GetString("_groupInfo.AccessibleDescription");
			this._groupInfo.AccessibleName = resources.GetString("_groupInfo.AccessibleName");
			this._groupInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupInfo.Anchor")));
			this._groupInfo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupInfo.BackgroundImage")));
			this._groupInfo.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupInfo.Controls.Add(this._textInfo);
			this._groupInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupInfo.Dock")));
			this._groupInfo.Enabled = ((bool)(resources.GetObject("_groupInfo.Enabled")));
			this._groupInfo.Font = ((System.Drawing.Font)(resources.GetObject("_groupInfo.Font")));
			this._groupInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupInfo.ImeMode")));
			this._groupInfo.Location = ((System.Drawing.Point)(resources.GetObject("_groupInfo.Location")));
			this._groupInfo.Name = "_groupInfo";
			this._groupInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupInfo.RightToLeft")));
			this._groupInfo.Size = ((System.Drawing.Size)(resources.GetObject("_groupInfo.Size")));
			this._groupInfo.TabIndex = ((int)(resources.GetObject("_groupInfo.TabIndex")));
			this._groupInfo.TabStop = false;
			this._groupInfo.Text = resources.GetString("_groupInfo.Text");
			this._groupInfo.Visible = ((bool)(resources.GetObject("_groupInfo.Visible")));
			// 
			// _buttonOK
			// 
			this._buttonOK.AccessibleDescription = resources.GetString("_buttonOK.AccessibleDescription");
			this._buttonOK.AccessibleName = resources.GetString("_buttonOK.AccessibleName");
			this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOK.Anchor")));
			this._buttonOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOK.BackgroundImage")));
			this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._buttonOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonOK.Dock")));
			this._buttonOK.Enabled = ((bool)(resources.GetObject("_buttonOK.Enabled")));
			this._buttonOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonOK.FlatStyle")));
			this._buttonOK.Font = ((System.Drawing.Font)(resources.GetObject("_buttonOK.Font")));
			this._buttonOK.Image = ((System.Drawing.Image)(resources.GetObject("_buttonOK.Image")));
			this._buttonOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.ImageAlign")));
			this._buttonOK.ImageIndex = ((int)(resources.GetObject("_buttonOK.ImageIndex")));
			this._buttonOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonOK.ImeMode")));
			this._buttonOK.Location = ((System.Drawing.Point)(resources.GetObject("_buttonOK.Location")));
			this._buttonOK.Name = "_buttonOK";
			this._buttonOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonOK.RightToLeft")));
			this._buttonOK.Size = ((System.Drawing.Size)(resources.GetObject("_buttonOK.Size")));
			this._buttonOK.TabIndex = ((int)(resources.GetObject("_buttonOK.TabIndex")));
			this._buttonOK.Text = resources.GetString("_buttonOK.Text");
			this._buttonOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.TextAlign")));
			this._buttonOK.Visible = ((bool)(resources.GetObject("_buttonOK.Visible")));
			// 
			// _buttonESC
			// 
			this._buttonESC.AccessibleDescription = resources.GetString("_buttonESC.AccessibleDescription");
			this._buttonESC.AccessibleName = resources.GetString("_buttonESC.AccessibleName");
			this._buttonESC.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
			this._buttonESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonESC.BackgroundImage")));
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonESC.Dock")));
			this._buttonESC.Enabled = ((bool)(resources.GetObject("_buttonESC.Enabled")));
			this._buttonESC.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonESC.FlatStyle")));
			this._buttonESC.Font = ((System.Drawing.Font)(resources.GetObject("_buttonESC.Font")));
			this._buttonESC.Image = ((System.Drawing.Image)(resources.GetObject("_buttonESC.Image")));
			this._buttonESC.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.ImageAlign")));
			this._buttonESC.ImageIndex = ((int)(resources.GetObject("_buttonESC.ImageIndex")));
			this._buttonESC.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonESC.ImeMode")));
			this._buttonESC.Location = ((System.Drawing.Point)(resources.GetObject("_buttonESC.Location")));
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonESC.RightToLeft")));
			this._buttonESC.Size = ((System.Drawing.Size)(resources.GetObject("_buttonESC.Size")));
			this._buttonESC.TabIndex = ((int)(resources.GetObject("_buttonESC.TabIndex")));
			this._buttonESC.Text = resources.GetString("_buttonESC.Text");
			this._buttonESC.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.TextAlign")));
			this._buttonESC.Visible = ((bool)(resources.GetObject("_buttonESC.Visible")));
			// 
			// ProjectFreeze
			// 
			this.AcceptButton = this._buttonOK;
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this._buttonESC;
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._groupInfo);
			this.Controls.Add(this._groupFreeze);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._buttonESC);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximizeBox = false;
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimizeBox = false;
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "ProjectFreeze";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._groupFreeze.ResumeLayout(false);
			this._groupInfo.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#region Properties
		/// <summary>
		/// Gibt an, ob das Projekt gesperrt werden soll
		/// </summary>
		public bool Freeze
		{
			// Only the on-button is read, and it starts checked, so a fresh dialog reports true.
			get{return this._radioFreezeOn.Checked;}
			set
			{
				this._radioFreezeOn.Checked = value;
				// Unchecking the on-button alone would leave neither checked, so the off-button is
				// set explicitly for false.
				this._radioFreezeOff.Checked = !value;
			}
		}

		#endregion	
	}
}
