/*
 * Modal dialog that edits a chapter name. The form is laid out from resources, Escape returns
 * Cancel through CancelButton, and ChapterName reads and writes the text box directly.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog
{
	public class ChapterEdit : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.TextBox _textInputName;
		private System.Windows.Forms.Label _labelInputName;
		private System.ComponentModel.Container components = null;

		public ChapterEdit()
		{
			InitializeComponent();
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
					components.Dispose();
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ChapterEdit));
			this._textInputName = new System.Windows.Forms.TextBox();
			this._labelInputName = new System.Windows.Forms.Label();
			this._buttonESC = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// _textInputName
			// 
			this._textInputName.AccessibleDescription = resources.GetString("_textInputName.AccessibleDescription");
			this._textInputName.AccessibleName = resources.GetString("_textInputName.AccessibleName");
			this._textInputName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textInputName.Anchor")));
			this._textInputName.AutoSize = ((bool)(resources.GetObject("_textInputName.AutoSize")));
			this._textInputName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textInputName.BackgroundImage")));
			this._textInputName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textInputName.Dock")));
			this._textInputName.Enabled = ((bool)(resources.GetObject("_textInputName.Enabled")));
			this._textInputName.Font = ((System.Drawing.Font)(resources.GetObject("_textInputName.Font")));
			this._textInputName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textInputName.ImeMode")));
			this._textInputName.Location = ((System.Drawing.Point)(resources.GetObject("_textInputName.Location")));
			this._textInputName.MaxLength = ((int)(resources.GetObject("_textInputName.MaxLength")));
			this._textInputName.Multiline = ((bool)(resources.GetObject("_textInputName.Multiline")));
			this._textInputName.Name = "_textInputName";
			this._textInputName.PasswordChar = ((char)(resources.GetObject("_textInputName.PasswordChar")));
			this._textInputName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textInputName.RightToLeft")));
			this._textInputName.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textInputName.ScrollBars")));
			this._textInputName.Size = ((System.Drawing.Size)(resources.GetObject("_textInputName.Size")));
			this._textInputName.TabIndex = ((int)(resources.GetObject("_textInputName.TabIndex")));
			this._textInputName.Text = resources.GetString("_textInputName.Text");
			this._textInputName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textInputName.TextAlign")));
			this._textInputName.Visible = ((bool)(resources.GetObject("_textInputName.Visible")));
			this._textInputName.WordWrap = ((bool)(resources.GetObject("_textInputName.WordWrap")));
			// 
			// _labelInputName
			// 
			this._labelInputName.AccessibleDescription = resources.GetString("_labelInputName.AccessibleDescription");
			this._labelInputName.AccessibleName = resources.GetString("_labelInputName.AccessibleName");
			this._labelInputName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelInputName.Anchor")));
			this._labelInputName.AutoSize = ((bool)(resources.GetObject("_labelInputName.AutoSize")));
			this._labelInputName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelInputName.Dock")));
			this._labelInputName.Enabled = ((bool)(resources.GetObject("_labelInputName.Enabled")));
			this._labelInputName.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._labelInputName.Font = ((System.Drawing.Font)(resources.GetObject("_labelInputName.Font")));
			this._labelInputName.Image = ((System.Drawing.Image)(resources.GetObject("_labelInputName.Image")));
			this._labelInputName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInputName.ImageAlign")));
			this._labelInputName.ImageIndex = ((int)(resources.GetObject("_labelInputName.ImageIndex")));
			this._labelInputName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelInputName.ImeMode")));
			this._labelInputName.Location = ((System.Drawing.Point)(resources.GetObject("_labelInputName.Location")));
			this._labelInputName.Name = "_labelInputName";
			this._labelInputName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelInputName.RightToLeft")));
			this._labelInputName.Size = ((System.Drawing.Size)(resources.GetObject("_labelInputName.Size")));
			this._labelInputName.TabIndex = ((int)(resources.GetObject("_labelInputName.TabIndex")));
			this._labelInputName.Text = resources.GetString("_labelInputName.Text");
			this._labelInputName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInputName.TextAlign")));
			this._labelInputName.Visible = ((bool)(resources.GetObject("_labelInputName.Visible")));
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
			// _buttonOK
			// 
			this._buttonOK.AccessibleDescription = resources.GetString("_buttonOK.AccessibleDescription");
			this._buttonOK.AccessibleName = resources.GetString("_buttonOK.AccessibleName");
			this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOK.Anchor")));
			this._buttonOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOK.BackgroundImage")));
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
			this._buttonOK.Click += new System.EventHandler(this._buttonOK_Click);
			// 
			// ChapterEdit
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
			this.Controls.Add(this._textInputName);
			this.Controls.Add(this._labelInputName);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "ChapterEdit";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.ResumeLayout(false);

		}
		/// <summary>
		/// Enter also reaches here through AcceptButton. An empty name keeps the dialog open, while
		/// a name of only spaces is accepted.
		/// </summary>
		private void _buttonOK_Click(object sender, System.EventArgs e)
		{
			if (_textInputName.Text.Length == 0) 
			{
				return;
			}
			this.DialogResult = DialogResult.OK;
			this.Close();
		}
		public string ChapterName
		{
			get
			{
				return _textInputName.Text;
			}
			set
			{
				_textInputName.Text = value;
			}
		}
	}
}
