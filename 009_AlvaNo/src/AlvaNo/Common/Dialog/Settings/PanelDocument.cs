/*
 * A settings panel built on ButtonListPanel whose controls sit in a rounded group box and take
 * their layout, text and state from the resource file during InitializeComponent. The templates
 * checkbox's handler is the only behaviour beyond setup.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog.Settings
{
	public class PanelDocument : Zennelia.Controls.ButtonListPanel
	{
		private Zennelia.Controls.RoundGroupBox roundGroupBox1;
		private System.Windows.Forms.CheckBox _checkCover;
		private System.Windows.Forms.CheckBox _checkNotes;
		private System.Windows.Forms.Button _buttonNotes;
		private System.Windows.Forms.CheckBox _checkTemplates;
		private System.Windows.Forms.Button _buttonCover;
		private System.Windows.Forms.ComboBox _comboTemplates;
		private System.Windows.Forms.Button _btnTemplates;
		private System.ComponentModel.IContainer components;

		public PanelDocument()
		{
			// Dieser Aufruf ist für den Windows.Forms-Designer erforderlich.
			InitializeComponent();
		}

		/// <summary> 
		/// Bereinigen aller verwendeten Ressourcen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only a true disposing argument releases the component container.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Vom Komponenten-Designer generierter Code

		/// <summary> 
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent() {
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelDocument));
			this.roundGroupBox1 = new Zennelia.Controls.RoundGroupBox();
			this._buttonCover = new System.Windows.Forms.Button();
			this._buttonNotes = new System.Windows.Forms.Button();
			this._checkNotes = new System.Windows.Forms.CheckBox();
			this._checkCover = new System.Windows.Forms.CheckBox();
			this._checkTemplates = new System.Windows.Forms.CheckBox();
			this._comboTemplates = new System.Windows.Forms.ComboBox();
			this._btnTemplates = new System.Windows.Forms.Button();
			this.roundGroupBox1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// roundGroupBox1
			// 
			this.roundGroupBox1.AccessibleDescription = resources.GetString("roundGroupBox1.AccessibleDescription");
			this.roundGroupBox1.AccessibleName = resources.GetString("roundGroupBox1.AccessibleName");
			this.roundGroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("roundGroupBox1.Anchor")));
			this.roundGroupBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("roundGroupBox1.BackgroundImage")));
			this.roundGroupBox1.BorderColor = System.Drawing.SystemColors.ControlDark;
			this.roundGroupBox1.Controls.Add(this._buttonCover);
			this.roundGroupBox1.Controls.Add(this._buttonNotes);
			this.roundGroupBox1.Controls.Add(this._checkNotes);
			this.roundGroupBox1.Controls.Add(this._checkCover);
			this.roundGroupBox1.Controls.Add(this._checkTemplates);
			this.roundGroupBox1.Controls.Add(this._comboTemplates);
			this.roundGroupBox1.Controls.Add(this._btnTemplates);
			this.roundGroupBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("roundGroupBox1.Dock")));
			this.roundGroupBox1.Enabled = ((bool)(resources.GetObject("roundGroupBox1.Enabled")));
			this.roundGroupBox1.Font = ((System.Drawing.Font)(resources.GetObject("roundGroupBox1.Font")));
			this.roundGroupBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("roundGroupBox1.ImeMode")));
			this.roundGroupBox1.Location = ((System.Drawing.Point)(resources.GetObject("roundGroupBox1.Location")));
			this.roundGroupBox1.Name = "roundGroupBox1";
			this.roundGroupBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("roundGroupBox1.RightToLeft")));
			this.roundGroupBox1.Size = ((System.Drawing.Size)(resources.GetObject("roundGroupBox1.Size")));
			this.roundGroupBox1.TabIndex = ((int)(resources.GetObject("roundGroupBox1.TabIndex")));
			this.roundGroupBox1.TabStop = false;
			this.roundGroupBox1.Text = resources.GetString("roundGroupBox1.Text");
			this.roundGroupBox1.Visible = ((bool)(resources.GetObject("roundGroupBox1.Visible")));
			// 
			// _buttonCover
			// 
			this._buttonCover.AccessibleDescription = resources.GetString("_buttonCover.AccessibleDescription");
			this._buttonCover.AccessibleName = resources.GetString("_buttonCover.AccessibleName");
			this._buttonCover.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonCover.Anchor")));
			this._buttonCover.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonCover.BackgroundImage")));
			this._buttonCover.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonCover.Dock")));
			this._buttonCover.Enabled = ((bool)(resources.GetObject("_buttonCover.Enabled")));
			this._buttonCover.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonCover.FlatStyle")));
			this._buttonCover.Font = ((System.Drawing.Font)(resources.GetObject("_buttonCover.Font")));
			this._buttonCover.Image = ((System.Drawing.Image)(resources.GetObject("_buttonCover.Image")));
			this._buttonCover.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCover.ImageAlign")));
			this._buttonCover.ImageIndex = ((int)(resources.GetObject("_buttonCover.ImageIndex")));
			this._buttonCover.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonCover.ImeMode")));
			this._buttonCover.Location = ((System.Drawing.Point)(resources.GetObject("_buttonCover.Location")));
			this._buttonCover.Name = "_buttonCover";
			this._buttonCover.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonCover.RightToLeft")));
			this._buttonCover.Size = ((System.Drawing.Size)(resources.GetObject("_buttonCover.Size")));
			this._buttonCover.TabIndex = ((int)(resources.GetObject("_buttonCover.TabIndex")));
			this._buttonCover.Text = resources.GetString("_buttonCover.Text");
			this._buttonCover.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCover.TextAlign")));
			this._buttonCover.Visible = ((bool)(resources.GetObject("_buttonCover.Visible")));
			// 
			// _buttonNotes
			// 
			this._buttonNotes.AccessibleDescription = resources.GetString("_buttonNotes.AccessibleDescription");
			this._buttonNotes.AccessibleName = resources.GetString("_buttonNotes.AccessibleName");
			this._buttonNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonNotes.Anchor")));
			this._buttonNotes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonNotes.BackgroundImage")));
			this._buttonNotes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonNotes.Dock")));
			this._buttonNotes.Enabled = ((bool)(resources.GetObject("_buttonNotes.Enabled")));
			this._buttonNotes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonNotes.FlatStyle")));
			this._buttonNotes.Font = ((System.Drawing.Font)(resources.GetObject("_buttonNotes.Font")));
			this._buttonNotes.Image = ((System.Drawing.Image)(resources.GetObject("_buttonNotes.Image")));
			this._buttonNotes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonNotes.ImageAlign")));
			this._buttonNotes.ImageIndex = ((int)(resources.GetObject("_buttonNotes.ImageIndex")));
			this._buttonNotes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonNotes.ImeMode")));
			this._buttonNotes.Location = ((System.Drawing.Point)(resources.GetObject("_buttonNotes.Location")));
			this._buttonNotes.Name = "_buttonNotes";
			this._buttonNotes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonNotes.RightToLeft")));
			this._buttonNotes.Size = ((System.Drawing.Size)(resources.GetObject("_buttonNotes.Size")));
			this._buttonNotes.TabIndex = ((int)(resources.GetObject("_buttonNotes.TabIndex")));
			this._buttonNotes.Text = resources.GetString("_buttonNotes.Text");
			this._buttonNotes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonNotes.TextAlign")));
			this._buttonNotes.Visible = ((bool)(resources.GetObject("_buttonNotes.Visible")));
			// 
			// _checkNotes
			// 
			this._checkNotes.AccessibleDescription = resources.GetString("_checkNotes.AccessibleDescription");
			this._checkNotes.AccessibleName = resources.GetString("_checkNotes.AccessibleName");
			this._checkNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkNotes.Anchor")));
			this._checkNotes.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkNotes.Appearance")));
			this._checkNotes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkNotes.BackgroundImage")));
			this._checkNotes.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNotes.CheckAlign")));
			this._checkNotes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkNotes.Dock")));
			this._checkNotes.Enabled = ((bool)(resources.GetObject("_checkNotes.Enabled")));
			this._checkNotes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkNotes.FlatStyle")));
			this._checkNotes.Font = ((System.Drawing.Font)(resources.GetObject("_checkNotes.Font")));
			this._checkNotes.Image = ((System.Drawing.Image)(resources.GetObject("_checkNotes.Image")));
			this._checkNotes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNotes.ImageAlign")));
			this._checkNotes.ImageIndex = ((int)(resources.GetObject("_checkNotes.ImageIndex")));
			this._checkNotes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkNotes.ImeMode")));
			this._checkNotes.Location = ((System.Drawing.Point)(resources.GetObject("_checkNotes.Location")));
			this._checkNotes.Name = "_checkNotes";
			this._checkNotes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkNotes.RightToLeft")));
			this._checkNotes.Size = ((System.Drawing.Size)(resources.GetObject("_checkNotes.Size")));
			this._checkNotes.TabIndex = ((int)(resources.GetObject("_checkNotes.TabIndex")));
			this._checkNotes.Text = resources.GetString("_checkNotes.Text");
			this._checkNotes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNotes.TextAlign")));
			this._checkNotes.Visible = ((bool)(resources.GetObject("_checkNotes.Visible")));
			// 
			// _checkCover
			// 
			this._checkCover.AccessibleDescription = resources.GetString("_checkCover.AccessibleDescription");
			this._checkCover.AccessibleName = resources.GetString("_checkCover.AccessibleName");
			this._checkCover.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkCover.Anchor")));
			this._checkCover.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkCover.Appearance")));
			this._checkCover.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkCover.BackgroundImage")));
			this._checkCover.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkCover.CheckAlign")));
			this._checkCover.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkCover.Dock")));
			this._checkCover.Enabled = ((bool)(resources.GetObject("_checkCover.Enabled")));
			this._checkCover.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkCover.FlatStyle")));
			this._checkCover.Font = ((System.Drawing.Font)(resources.GetObject("_checkCover.Font")));
			this._checkCover.Image = ((System.Drawing.Image)(resources.GetObject("_checkCover.Image")));
			this._checkCover.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkCover.ImageAlign")));
			this._checkCover.ImageIndex = ((int)(resources.GetObject("_checkCover.ImageIndex")));
			this._checkCover.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkCover.ImeMode")));
			this._checkCover.Location = ((System.Drawing.Point)(resources.GetObject("_checkCover.Location")));
			this._checkCover.Name = "_checkCover";
			this._checkCover.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkCover.RightToLeft")));
			this._checkCover.Size = ((System.Drawing.Size)(resources.GetObject("_checkCover.Size")));
			this._checkCover.TabIndex = ((int)(resources.GetObject("_checkCover.TabIndex")));
			this._checkCover.Text = resources.GetString("_checkCover.Text");
			this._checkCover.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkCover.TextAlign")));
			this._checkCover.Visible = ((bool)(resources.GetObject("_checkCover.Visible")));
			// 
			// _checkTemplates
			// 
			this._checkTemplates.AccessibleDescription = resources.GetString("_checkTemplates.AccessibleDescription");
			this._checkTemplates.AccessibleName = resources.GetString("_checkTemplates.AccessibleName");
			this._checkTemplates.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkTemplates.Anchor")));
			this._checkTemplates.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkTemplates.Appearance")));
			this._checkTemplates.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkTemplates.BackgroundImage")));
			this._checkTemplates.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTemplates.CheckAlign")));
			this._checkTemplates.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkTemplates.Dock")));
			this._checkTemplates.Enabled = ((bool)(resources.GetObject("_checkTemplates.Enabled")));
			this._checkTemplates.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkTemplates.FlatStyle")));
			this._checkTemplates.Font = ((System.Drawing.Font)(resources.GetObject("_checkTemplates.Font")));
			this._checkTemplates.Image = ((System.Drawing.Image)(resources.GetObject("_checkTemplates.Image")));
			this._checkTemplates.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTemplates.ImageAlign")));
			this._checkTemplates.ImageIndex = ((int)(resources.GetObject("_checkTemplates.ImageIndex")));
			this._checkTemplates.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkTemplates.ImeMode")));
			this._checkTemplates.Location = ((System.Drawing.Point)(resources.GetObject("_checkTemplates.Location")));
			this._checkTemplates.Name = "_checkTemplates";
			this._checkTemplates.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkTemplates.RightToLeft")));
			this._checkTemplates.Size = ((System.Drawing.Size)(resources.GetObject("_checkTemplates.Size")));
			this._checkTemplates.TabIndex = ((int)(resources.GetObject("_checkTemplates.TabIndex")));
			this._checkTemplates.Text = resources.GetString("_checkTemplates.Text");
			this._checkTemplates.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTemplates.TextAlign")));
			this._checkTemplates.Visible = ((bool)(resources.GetObject("_checkTemplates.Visible")));
			this._checkTemplates.CheckedChanged += new System.EventHandler(this._checkTemplates_CheckedChanged);
			// 
			// _comboTemplates
			// 
			this._comboTemplates.AccessibleDescription = resources.GetString("_comboTemplates.AccessibleDescription");
			this._comboTemplates.AccessibleName = resources.GetString("_comboTemplates.AccessibleName");
			this._comboTemplates.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboTemplates.Anchor")));
			this._comboTemplates.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboTemplates.BackgroundImage")));
			this._comboTemplates.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboTemplates.Dock")));
			this._comboTemplates.Enabled = ((bool)(resources.GetObject("_comboTemplates.Enabled")));
			this._comboTemplates.Font = ((System.Drawing.Font)(resources.GetObject("_comboTemplates.Font")));
			this._comboTemplates.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboTemplates.ImeMode")));
			this._comboTemplates.IntegralHeight = ((bool)(resources.GetObject("_comboTemplates.IntegralHeight")));
			this._comboTemplates.ItemHeight = ((int)(resources.GetObject("_comboTemplates.ItemHeight")));
			this._comboTemplates.Location = ((System.Drawing.Point)(resources.GetObject("_comboTemplates.Location")));
			this._comboTemplates.MaxDropDownItems = ((int)(resources.GetObject("_comboTemplates.MaxDropDownItems")));
			this._comboTemplates.MaxLength = ((int)(resources.GetObject("_comboTemplates.MaxLength")));
			this._comboTemplates.Name = "_comboTemplates";
			this._comboTemplates.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboTemplates.RightToLeft")));
			this._comboTemplates.Size = ((System.Drawing.Size)(resources.GetObject("_comboTemplates.Size")));
			this._comboTemplates.TabIndex = ((int)(resources.GetObject("_comboTemplates.TabIndex")));
			this._comboTemplates.Text = resources.GetString("_comboTemplates.Text");
			this._comboTemplates.Visible = ((bool)(resources.GetObject("_comboTemplates.Visible")));
			// 
			// _btnTemplates
			// 
			this._btnTemplates.AccessibleDescription = resources.GetString("_btnTemplates.AccessibleDescription");
			this._btnTemplates.AccessibleName = resources.GetString("_btnTemplates.AccessibleName");
			this._btnTemplates.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnTemplates.Anchor")));
			this._btnTemplates.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnTemplates.BackgroundImage")));
			this._btnTemplates.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnTemplates.Dock")));
			this._btnTemplates.Enabled = ((bool)(resources.GetObject("_btnTemplates.Enabled")));
			this._btnTemplates.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnTemplates.FlatStyle")));
			this._btnTemplates.Font = ((System.Drawing.Font)(resources.GetObject("_btnTemplates.Font")));
			this._btnTemplates.Image = ((System.Drawing.Image)(resources.GetObject("_btnTemplates.Image")));
			this._btnTemplates.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnTemplates.ImageAlign")));
			this._btnTemplates.ImageIndex = ((int)(resources.GetObject("_btnTemplates.ImageIndex")));
			this._btnTemplates.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnTemplates.ImeMode")));
			this._btnTemplates.Location = ((System.Drawing.Point)(resources.GetObject("_btnTemplates.Location")));
			this._btnTemplates.Name = "_btnTemplates";
			this._btnTemplates.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnTemplates.RightToLeft")));
			this._btnTemplates.Size = ((System.Drawing.Size)(resources.GetObject("_btnTemplates.Size")));
			this._btnTemplates.TabIndex = ((int)(resources.GetObject("_btnTemplates.TabIndex")));
			this._btnTemplates.Text = resources.GetString("_btnTemplates.Text");
			this._btnTemplates.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnTemplates.TextAlign")));
			this._btnTemplates.Visible = ((bool)(resources.GetObject("_btnTemplates.Visible")));
			// 
			// PanelDocument
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this.roundGroupBox1);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "PanelDocument";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.roundGroupBox1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Checking the templates box disables the cover and notes checkboxes and buttons, and
		/// unchecking re-enables them. The templates combo and button are left as they are.
		/// </summary>
		private void _checkTemplates_CheckedChanged(object sender, System.EventArgs e)
		{
			bool val = !this._checkTemplates.Checked;
			this._checkCover.Enabled = val;
			this._checkNotes.Enabled = val;
			this._buttonCover.Enabled = val;
			this._buttonNotes.Enabled = val;
		}
	}
}
