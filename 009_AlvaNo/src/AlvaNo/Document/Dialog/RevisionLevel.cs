/*
 * Modal dialog for picking a revision index from a fixed drop-down list whose entries come from
 * resources. OK and Cancel are the form's accept and cancel buttons and return the matching dialog
 * results. The caller passes the value in and reads it back through the Revision property.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog
{
	/// <summary>
	/// Dialog zur Auswahl des Revisionsindex.
	/// </summary>
	public class RevisionLevel : System.Windows.Forms.Form
	{

        private System.Windows.Forms.TextBox _textInfo;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonESC;
		private Zennelia.Controls.RoundGroupBox _groupIndex;
		private System.Windows.Forms.ComboBox _comboIndex;

		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public RevisionLevel()
		{
			//
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();
		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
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

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(RevisionLevel));
			this._groupIndex = new Zennelia.Controls.RoundGroupBox();
			this._textInfo = new System.Windows.Forms.TextBox();
			this._comboIndex = new System.Windows.Forms.ComboBox();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._groupIndex.SuspendLayout();
			this.SuspendLayout();
			// 
			// _groupIndex
			// 
			this._groupIndex.AccessibleDescription = resources.GetString("_groupIndex.AccessibleDescription");
			this._groupIndex.AccessibleName = resources.GetString("_groupIndex.AccessibleName");
			this._groupIndex.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupIndex.Anchor")));
			this._groupIndex.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupIndex.BackgroundImage")));
			this._groupIndex.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupIndex.Controls.Add(this._textInfo);
			this._groupIndex.Controls.Add(this._comboIndex);
			this._groupIndex.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupIndex.Dock")));
			this._groupIndex.Enabled = ((bool)(resources.GetObject("_groupIndex.Enabled")));
			this._groupIndex.Font = ((System.Drawing.Font)(resources.GetObject("_groupIndex.Font")));
			this._groupIndex.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupIndex.ImeMode")));
			this._groupIndex.Location = ((System.Drawing.Point)(resources.GetObject("_groupIndex.Location")));
			this._groupIndex.Name = "_groupIndex";
			this._groupIndex.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupIndex.RightToLeft")));
			this._groupIndex.Size = ((System.Drawing.Size)(resources.GetObject("_groupIndex.Size")));
			this._groupIndex.TabIndex = ((int)(resources.GetObject("_groupIndex.TabIndex")));
			this._groupIndex.TabStop = false;
			this._groupIndex.Text = resources.GetString("_groupIndex.Text");
			this._groupIndex.Visible = ((bool)(resources.GetObject("_groupIndex.Visible")));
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
			// _comboIndex
			// 
			this._comboIndex.AccessibleDescription = resources.GetString("_comboIndex.AccessibleDescription");
			this._comboIndex.AccessibleName = resources.GetString("_comboIndex.AccessibleName");
			this._comboIndex.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboIndex.Anchor")));
			this._comboIndex.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboIndex.BackgroundImage")));
			this._comboIndex.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboIndex.Dock")));
			this._comboIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this._comboIndex.Enabled = ((bool)(resources.GetObject("_comboIndex.Enabled")));
			this._comboIndex.Font = ((System.Drawing.Font)(resources.GetObject("_comboIndex.Font")));
			this._comboIndex.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboIndex.ImeMode")));
			this._comboIndex.IntegralHeight = ((bool)(resources.GetObject("_comboIndex.IntegralHeight")));
			this._comboIndex.ItemHeight = ((int)(resources.GetObject("_comboIndex.ItemHeight")));
			this._comboIndex.Items.AddRange(new object[] {
															 resources.GetString("_comboIndex.Items"),
															 resources.GetString("_comboIndex.Items1"),
															 resources.GetString("_comboIndex.Items2"),
															 resources.GetString("_comboIndex.Items3"),
															 resources.GetString("_comboIndex.Items4"),
															 resources.GetString("_comboIndex.Items5"),
															 resources.GetString("_comboIndex.Items6"),
															 resources.GetString("_comboIndex.Items7"),
															 resources.GetString("_comboIndex.Items8"),
															 resources.GetString("_comboIndex.Items9"),
															 resources.GetString("_comboIndex.Items10"),
															 resources.GetString("_comboIndex.Items11"),
															 resources.GetString("_comboIndex.Items12"),
															 resources.GetString("_comboIndex.Items13"),
															 resources.GetString("_comboIndex.Items14"),
															 resources.GetString("_comboIndex.Items15")});
			this._comboIndex.Location = ((System.Drawing.Point)(resources.GetObject("_comboIndex.Location")));
			this._comboIndex.MaxDropDownItems = ((int)(resources.GetObject("_comboIndex.MaxDropDownItems")));
			this._comboIndex.MaxLength = ((int)(resources.GetObject("_comboIndex.MaxLength")));
			this._comboIndex.Name = "_comboIndex";
			this._comboIndex.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboIndex.RightToLeft")));
			this._comboIndex.Size = ((System.Drawing.Size)(resources.GetObject("_comboIndex.Size")));
			this._comboIndex.TabIndex = ((int)(resources.GetObject("_comboIndex.TabIndex")));
			this._comboIndex.Text = resources.GetString("_comboIndex.Text");
			this._comboIndex.Visible = ((bool)(resources.GetObject("_comboIndex.Visible")));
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
			// RevisionLevel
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
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._groupIndex);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximizeBox = false;
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimizeBox = false;
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "RevisionLevel";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Load += new System.EventHandler(this.RevisionLevel_Load);
			this._groupIndex.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		private void RevisionLevel_Load(object sender, System.EventArgs e)
		{
			// Falls back to "a" when nothing was preselected through Revision before the form
			// loaded.
			if( _comboIndex.Text.Length < 1 ) 
			{
				_comboIndex.Text="a";
			}
		}

		public string Revision
		{
			get 
			{
				string ret="";
				// A selection of four or more characters yields an empty string, not the text.
				if( _comboIndex.Text.Length < 4 )
				{
					ret = _comboIndex.Text;
				}
				return ret;
			}
			set 
			{
				// An empty value selects the first list entry instead of clearing the selection.
				if( value.Length > 0 ) 
				{
					_comboIndex.Text = value;
				}
				else 
				{
					_comboIndex.Text = _comboIndex.Items[0].ToString();
				}
			}
		}
	}
}
